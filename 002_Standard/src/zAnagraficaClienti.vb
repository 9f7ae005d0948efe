' Lists customer records from the Anagrafica table in DataGridView1 and lets the user search them,
' delete them, open the other customer forms, print two fixed documents and pass the current list
' to an external SMS program. Every grid fill follows the same two steps: a Count(*) query sizes
' the grid, then a SELECT with the same WHERE clause fills it row by row. The form has two
' connections with the same settings. objConnection carries the main reader, while objConnection2
' runs one small query per row while that reader is still open, since one MySQL connection cannot
' serve a second command while a reader on it is open. The rest of the form reads settings from
' controls on Principale and opens forms through their default instances.
Imports MySql.Data.MySqlClient
Public Class zAnagraficaClienti

    ''' <summary>
    ''' Page counter for PrintDocument2. Button8 sets it to 1 before the preview, and the print
    ''' handler sets it back to 1 after page 2.
    ''' </summary>
    Dim paginaIstruzioni As Integer = 1
    ''' <summary>
    ''' The connection string is built from Principale's text boxes once, when this form instance is
    ''' created. Changing those boxes later does not affect an open instance of this form.
    ''' </summary>
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Same settings as objConnection. It is used for the per-row lookups in riempilista2 and
    ''' Filtro2, which run while a reader on objConnection is still open.
    ''' </summary>
    Private objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Only the user text "Amministratore" in Principale.TextBox1 shows Button6 and RadioButton5–9,
    ''' which drive the Scadenzario list in riempilista2. For any other user these stay hidden, so
    ''' that list cannot be started from the form.
    ''' </summary>
    Private Sub zAnagraficaClienti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Principale.TextBox1.Text = "Amministratore" Then
            Button6.Visible = True
            GroupBox1.Visible = True
            RadioButton5.Visible = True
            RadioButton6.Visible = True
            RadioButton7.Visible = True
            RadioButton8.Visible = True
            RadioButton9.Visible = True
        Else
            Button6.Visible = False
            GroupBox1.Visible = False
            RadioButton5.Visible = False
            RadioButton6.Visible = False
            RadioButton7.Visible = False
            RadioButton8.Visible = False
            RadioButton9.Visible = False
        End If
        ' Column 0 holds the record ID. It is hidden from view, but delete and the SMS export
        ' still read it from the grid.
        DataGridView1.Columns(0).Visible = False
        TextBox1.Focus()
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        ' "*Mostra Tutti*" is a placeholder shown while the box is empty. It is removed on focus
        ' so the user types into an empty box.
        If TextBox2.Text = "*Mostra Tutti*" Then
            TextBox2.Text = ""
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Character code 13 is the Enter key. Pressing Enter here runs the notes search, which
        ' uses both text boxes.
        If Asc(e.KeyChar) = 13 Then
            clearlista()
            riempilistaNote()
        End If
    End Sub

    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        ' The placeholder comes back when the box is left empty. The search methods turn it into
        ' an empty criterion, which with the wildcards becomes a pattern that matches every
        ' non-null value.
        If TextBox2.Text = "" Then
            TextBox2.Text = "*Mostra Tutti*"
        End If
    End Sub
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        If TextBox1.Text = "*Mostra Tutti*" Then
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter in the main search box runs the plain column search.
        If Asc(e.KeyChar) = 13 Then
            clearlista()
            riempilista()
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        InsNuovo()
    End Sub
    ''' <summary>
    ''' Opens the insert form inside Principale and closes this list. The list is rebuilt from the
    ''' database the next time this form is opened.
    ''' </summary>
    Private Sub InsNuovo()
        zInsCliente.MdiParent = Principale
        zInsCliente.Show()
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        clearlista()
        riempilista()
    End Sub

    ''' <summary>
    ''' Every fill method writes cells by row index starting at 0, so old rows must be removed
    ''' first. Otherwise new results would be mixed into stale rows.
    ''' </summary>
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Plain search on one Anagrafica column. The column comes from RadioButton1–4 or
    ''' RadioButton10, and the match style from RadioButton17–19. Any runtime error jumps to L0,
    ''' where it is shown and appended to Error.log.
    ''' </summary>
    Private Sub riempilista()
        Dim Selsql As String = ""

        On Error GoTo L0
        'Apri Connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Controllo
        Dim criterio As String
        Dim criterio2 As String
        Dim modificacriterio2 As String = ""
        Dim criterioNota As String = ""
        Dim modellocriterio As String = ""
        criterio2 = ""

        ' The placeholder counts as an empty search, so the pattern built below is only wildcards.
        ' For example, contains mode gives "%".
        If TextBox1.Text = "*Mostra Tutti*" Then
            criterio = ""
        Else
            criterio = TextBox1.Text
        End If

        ' The column name is joined into the SQL text because a parameter cannot name a column. It
        ' only ever takes one of these fixed literals.
        If RadioButton1.Checked = True Then modificacriterio2 = "RagioneSociale"
        If RadioButton2.Checked = True Then modificacriterio2 = "Cognome"
        If RadioButton3.Checked = True Then modificacriterio2 = "Nome"
        If RadioButton4.Checked = True Then modificacriterio2 = "CodiceFiscale"
        ' Notes mode: the typed text goes into @nota as "%text%" and is matched against
        ' Nota1–Nota4. criterio is then emptied, so the Cognome pattern is only wildcards.
        If RadioButton10.Checked = True Then
            modificacriterio2 = "Cognome"
            criterioNota = "%" & criterio & "%"
            criterio2 = " AND Nota1 LIKE @nota "
            criterio2 = criterio2 & " OR Nota2 LIKE @nota "
            criterio2 = criterio2 & " OR Nota3 LIKE @nota "
            criterio2 = criterio2 & " OR Nota4 LIKE @nota "
            criterio = ""
        End If

        'Ricerca Riguardante Se stessa
        Dim objCommand1 As MySqlCommand
        Dim objDataReader1 As MySqlDataReader
        Dim Quanti1 As Integer
        ' The three match modes share the same SQL and differ only in the pattern. Starts-with
        ' gives "text%", contains gives "%text%", ends-with gives "%text". For example, "Ros" in
        ' starts-with mode gives "Ros%", which matches "Rossi" but not "Bross".
        If RadioButton17.Checked = True Then
            Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio" & criterio2
            modellocriterio = criterio & "%"
        End If
        If RadioButton18.Checked = True Then
            Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio" & criterio2
            modellocriterio = "%" & criterio & "%"
        End If
        If RadioButton19.Checked = True Then
            Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio" & criterio2
            modellocriterio = "%" & criterio
        End If
        objCommand1 = New MySqlCommand(Selsql, objConnection)
        objCommand1.Parameters.AddWithValue("@criterio", modellocriterio)
        ' @nota is bound in every case, so the same command works whether or not the notes clause
        ' was appended.
        objCommand1.Parameters.AddWithValue("@nota", criterioNota)
        objDataReader1 = objCommand1.ExecuteReader
        objDataReader1.Read()
        ' Count(*) comes back as a 64-bit integer. CInt narrows it for the row loop.
        Quanti1 = CInt(objDataReader1.Item(0))
        objDataReader1.Close()

        If Quanti1 > 1 Then
            ' Rows.Add with a number adds that many empty rows at once. The loop below then fills
            ' them by index, so the count query and the data query must keep the same WHERE clause
            ' and parameters, or the number of rows and records will differ.
            DataGridView1.Rows.Add(Quanti1)
            Label3.Text = Quanti1 & " elementi trovati"
        ElseIf Quanti1 = 1 Then
            DataGridView1.Rows.Add(Quanti1)
            Label3.Text = Quanti1 & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            ' With no results there is nothing to edit, delete or open, so those three buttons are
            ' turned off.
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If


        If Quanti1 > 0 Then

            If RadioButton17.Checked = True Then
                ' Results are sorted by the searched column. The three branches build the same
                ' statement, so the match mode only changes @criterio.
                Selsql = "SELECT * FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio " & criterio2 & " ORDER BY " & modificacriterio2 & ""
            End If
            If RadioButton18.Checked = True Then
                Selsql = "SELECT * FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio " & criterio2 & " ORDER BY " & modificacriterio2 & ""
            End If
            If RadioButton19.Checked = True Then
                Selsql = "SELECT * FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio " & criterio2 & " ORDER BY " & modificacriterio2 & ""
            End If

            Dim Actcommand As MySqlCommand = New MySqlCommand(Selsql, objConnection)
            Actcommand.Parameters.AddWithValue("@criterio", modellocriterio)
            Actcommand.Parameters.AddWithValue("@nota", criterioNota)
            Dim ActdataReader As MySqlDataReader = Actcommand.ExecuteReader
            Dim indicepro As Integer
            ' Exactly Quanti1 reads are made, one for each empty row added above.
            For indicepro = 0 To Quanti1 - 1
                ActdataReader.Read()
                ' Cell 0 gets the raw ID value, while the other cells get text. ToString turns a
                ' DBNull into an empty string. The reader positions 21, 24, 17, 12, 32, 13, 14, 15
                ' and 18 depend on the column order of Anagrafica, so changing that table's layout
                ' moves data into the wrong grid columns.
                DataGridView1.Rows(indicepro).Cells(0).Value = ActdataReader.Item(0)
                DataGridView1.Rows(indicepro).Cells(1).Value = ActdataReader.Item(1).ToString()
                DataGridView1.Rows(indicepro).Cells(2).Value = ActdataReader.Item(2).ToString()
                DataGridView1.Rows(indicepro).Cells(3).Value = ActdataReader.Item(3).ToString()
                DataGridView1.Rows(indicepro).Cells(4).Value = ActdataReader.Item(4).ToString()
                DataGridView1.Rows(indicepro).Cells(5).Value = ActdataReader.Item(21).ToString()
                DataGridView1.Rows(indicepro).Cells(6).Value = ActdataReader.Item(24).ToString()
                DataGridView1.Rows(indicepro).Cells(7).Value = ActdataReader.Item(17).ToString()
                DataGridView1.Rows(indicepro).Cells(8).Value = ActdataReader.Item(12).ToString()
                DataGridView1.Rows(indicepro).Cells(9).Value = ActdataReader.Item(32).ToString()

                DataGridView1.Rows(indicepro).Cells(10).Value = ActdataReader.Item(13).ToString()
                DataGridView1.Rows(indicepro).Cells(11).Value = ActdataReader.Item(14).ToString()
                DataGridView1.Rows(indicepro).Cells(12).Value = ActdataReader.Item(15).ToString()
                DataGridView1.Rows(indicepro).Cells(13).Value = ActdataReader.Item(18).ToString()

            Next indicepro
            ActdataReader.Close()
        End If

        'Chiudi connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        ' Any error from the steps above lands here. The connection is closed, a message is shown,
        ' and one line is appended to Error.log in the program folder. Hours and minutes are
        ' written without padding, so nine past nine appears as "9:9".
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomefileerror As String = Application.StartupPath & "\Error.log"
            Dim stringaerror(17) As String
            stringaerror(0) = Now.Day.ToString
            stringaerror(1) = "/"
            stringaerror(2) = Now.Month.ToString
            stringaerror(3) = "/"
            stringaerror(4) = Now.Year.ToString
            stringaerror(5) = " Ora:"
            stringaerror(6) = Now.Hour
            stringaerror(7) = ":"
            stringaerror(8) = Now.Minute
            stringaerror(9) = " - Error Number: "
            stringaerror(10) = Err.Number
            stringaerror(11) = " Line:"
            stringaerror(12) = Err.Erl
            stringaerror(13) = " in Form "
            stringaerror(14) = Me.Name.ToString
            stringaerror(15) = " - Descrizione Tecnica: "
            stringaerror(16) = Err.Description
            stringaerror(17) = vbCrLf
            ' The 18 parts are joined into one line that ends with vbCrLf, so each error adds
            ' exactly one line to the log.
            System.IO.File.AppendAllText(nomefileerror, String.Concat(stringaerror))
        Else
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Opens the customer card. TextSchedaCli is set to "1" first, then any open card is closed
        ' so the default instance is created again and loads fresh. This list is then closed.
        If DataGridView1.RowCount <> 0 Then
            Principale.TextSchedaCli.Text = "1"
            zSchedaCliente.Close()
            zSchedaCliente.MdiParent = Principale
            zSchedaCliente.Show()
            Me.Close()
        End If
    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        If DataGridView1.CurrentRow.Index <= -1 Then
            ' Same card-opening steps as Button5, run only when the current row index is -1 or
            ' lower.
            Principale.TextSchedaCli.Text = "1"
            zSchedaCliente.Close()
            zSchedaCliente.MdiParent = Principale
            zSchedaCliente.Show()
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Delete is only tried when the grid has rows, because the method reads CurrentRow.
        If DataGridView1.Rows.Count > 0 Then
            eliminaselezionato()
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, this deletes the Anagrafica record and the TessereFidelity rows for
    ''' that customer ID. It then writes an entry to Operazioni with the logged user from
    ''' Principale.TextBox6 and reloads the list. The confirmation and log texts use grid cells 1–3.
    ''' </summary>
    Private Sub eliminaselezionato()
        On Error GoTo L0
        'Apri Connessione
        If MsgBox("Eliminare " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'Elimina il record
            Dim SelSql = "DELETE FROM Anagrafica WHERE ID = @id"
            Dim cmd As MySqlCommand = New MySqlCommand(SelSql, objConnection)
            cmd.Parameters.AddWithValue("@id", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
            ' ExecuteScalar is used only to run the DELETE. It returns no value for a DELETE, so
            ' the variable stays Nothing and is not used.
            Dim Rs As MySqlDataAdapter = cmd.ExecuteScalar

            SelSql = "DELETE FROM TessereFidelity WHERE IDCLIENTE = @idcliente"
            Dim cmd2 As MySqlCommand = New MySqlCommand(SelSql, objConnection)
            ' Joining the ID with "" turns it into text, so @idcliente is sent as a string.
            cmd2.Parameters.AddWithValue("@idcliente", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & "")
            Dim Rs2 As MySqlDataAdapter = cmd2.ExecuteScalar

            'Chiudi connessione
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' The connection is closed and opened again between the deletes and the log insert.
            ' Each step has its own open/close pair.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'Inserisci il record dell'utente
            Dim utentetimbratura As String = Principale.TextBox6.Text
            SelSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
            Dim cmd02 As MySqlCommand = New MySqlCommand(SelSql, objConnection)
            cmd02.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
            ' The time part is hour, minute and second joined without padding, so 9:05:03 becomes
            ' "9:5:3". It follows the date text made by Principale.DataMySql.
            cmd02.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            cmd02.Parameters.AddWithValue("@testo", "Eliminato il cliente " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString() & " (" & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString() & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString() & ") ")
            cmd02.Parameters.AddWithValue("@utente", utentetimbratura)
            Dim Rs02 As MySqlDataAdapter = cmd02.ExecuteScalar

            'Chiudi connessione
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            'Aggiorna Lista
            clearlista()
            riempilista()
        End If
L0:
        ' Same error handling as in riempilista: a message box and one line appended to Error.log.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomefileerror As String = Application.StartupPath & "\Error.log"
            Dim stringaerror(17) As String
            stringaerror(0) = Now.Day.ToString
            stringaerror(1) = "/"
            stringaerror(2) = Now.Month.ToString
            stringaerror(3) = "/"
            stringaerror(4) = Now.Year.ToString
            stringaerror(5) = " Ora:"
            stringaerror(6) = Now.Hour
            stringaerror(7) = ":"
            stringaerror(8) = Now.Minute
            stringaerror(9) = " - Error Number: "
            stringaerror(10) = Err.Number
            stringaerror(11) = " Line:"
            stringaerror(12) = Err.Erl
            stringaerror(13) = " in Form "
            stringaerror(14) = Me.Name.ToString
            stringaerror(15) = " - Descrizione Tecnica: "
            stringaerror(16) = Err.Description
            stringaerror(17) = vbCrLf
            System.IO.File.AppendAllText(nomefileerror, String.Concat(stringaerror))
        Else
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.Rows.Count > 0 Then
            modificacliente()
        End If
    End Sub

    Private Sub modificacliente()
        ' Closing first makes the default instance of the edit form load again. Unlike the
        ' customer card, this list stays open behind it.
        zModCliente.Close()
        zModCliente.MdiParent = Principale
        zModCliente.Show()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' The edit, delete and open buttons are enabled only while the grid has a current row.
        ' Clearing the grid or an empty result turns them off.
        If DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            Button2.Enabled = True
            Button3.Enabled = True
            Button5.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-clicking a cell opens the customer card the same way as Button5, but this list
        ' stays open.
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            Principale.TextSchedaCli.Text = "1"
            zSchedaCliente.Close()
            zSchedaCliente.MdiParent = Principale
            zSchedaCliente.Show()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        clearlista()
        riempilista2()
    End Sub
    ''' <summary>
    ''' Admin list of the customers who have open Scadenzario entries of the type chosen with
    ''' RadioButton5–9. Open means Fatto='N'. A reader over the distinct Cliente values stays open
    ''' on objConnection while each customer is read from Anagrafica on objConnection2.
    ''' </summary>
    Private Sub riempilista2()
        Dim Selsql As String
        Dim criterio2 As String

        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim Quanti As Integer

        ' Today's date is built as day/month/year text and parsed back with CDate. The parse uses
        ' the current culture's date order, and the result goes to Principale.DataMySql.
        Dim datalimiteDMY As String = (Today.Day & "/" & Today.Month & "/" & Today.Year).ToString

        On Error GoTo L0

        'Apri Connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        criterio2 = ""

        If RadioButton5.Checked = True Then
            criterio2 = " Campo2='Acconto' AND Fatto='N'"
        End If
        If RadioButton6.Checked = True Then
            criterio2 = " Campo2='Rata' AND Fatto='N'"
        End If
        If RadioButton7.Checked = True Then
            ' This option combines both types and keeps only entries whose Data is before today,
            ' that is, overdue ones.
            criterio2 = " (Campo2='Rata' OR Campo2='Acconto') AND Data<'" & Principale.DataMySql(CDate(datalimiteDMY), "D") & "' AND Fatto='N'"
        End If
        If RadioButton8.Checked = True Then
            criterio2 = " Campo2='Ordinazione' AND Fatto='N'"
        End If
        If RadioButton9.Checked = True Then
            criterio2 = " Campo2='Lavorazione' AND Fatto='N'"
        End If

        ' Counts distinct customers, not entries. A customer with three open installments is
        ' counted once. MySQL requires an alias for a derived table, hence AS T1.
        Selsql = "SELECT Count(*) FROM (SELECT DISTINCT Cliente FROM Scadenzario WHERE " & criterio2 & ") AS T1"
        objCommand = New MySqlCommand(Selsql, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        Quanti = CInt(objDataReader.Item(0))
        objDataReader.Close()

        If Quanti > 0 Then
            If Quanti > 1 Then
                DataGridView1.Rows.Add(Quanti)
                Label3.Text = Quanti & " elementi trovati"
            ElseIf Quanti = 1 Then
                DataGridView1.Rows.Add(Quanti)
                Label3.Text = Quanti & " elemento trovato"
            Else
                Label3.Text = "Nessun elemento trovato"
                Button2.Enabled = False
                Button3.Enabled = False
                Button5.Enabled = False
            End If


            ' Same derived table as the count, so the number of rows it returns matches the grid
            ' rows already added.
            Selsql = "SELECT Cliente FROM (SELECT DISTINCT Cliente FROM Scadenzario WHERE " & criterio2 & ") AS T1"

            Dim iCommand As MySqlCommand = New MySqlCommand(Selsql, objConnection)
            Dim iDataReader As MySqlDataReader = iCommand.ExecuteReader
            ' iDataReader keeps objConnection busy until it is closed, so each customer lookup
            ' needs the second connection.
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim indice As Integer
            Dim IDCLI
            For indice = 0 To Quanti - 1
                iDataReader.Read()
                IDCLI = iDataReader.Item(0)
                ' One lookup per customer ID. If no Anagrafica row has that ID, Read finds
                ' nothing, the Item call raises an error, and control goes to L0.
                Selsql = "SELECT * FROM Anagrafica WHERE ID=@id"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader
                objCommand2 = New MySqlCommand(Selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@id", IDCLI)
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()

                ' This fill writes raw values into cells 0–10 only, and cells 9 and 10 take reader
                ' positions 13 and 18. It therefore differs from riempilista: cells 11–13 stay
                ' empty.
                DataGridView1.Rows(indice).Cells(0).Value = objDataReader2.Item(0)
                DataGridView1.Rows(indice).Cells(1).Value = objDataReader2.Item(1)
                DataGridView1.Rows(indice).Cells(2).Value = objDataReader2.Item(2)
                DataGridView1.Rows(indice).Cells(3).Value = objDataReader2.Item(3)
                DataGridView1.Rows(indice).Cells(4).Value = objDataReader2.Item(4)
                DataGridView1.Rows(indice).Cells(5).Value = objDataReader2.Item(21)
                DataGridView1.Rows(indice).Cells(6).Value = objDataReader2.Item(24)
                DataGridView1.Rows(indice).Cells(7).Value = objDataReader2.Item(17)
                DataGridView1.Rows(indice).Cells(8).Value = objDataReader2.Item(12)
                DataGridView1.Rows(indice).Cells(9).Value = objDataReader2.Item(13)
                DataGridView1.Rows(indice).Cells(10).Value = objDataReader2.Item(18)
                objDataReader2.Close()
            Next indice
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
        End If

        'Chiudi connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            ' Both connections are closed here, because the error may occur while the second one
            ' is open.
            objConnection.Close()
            objConnection2.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomefileerror As String = Application.StartupPath & "\Error.log"
            Dim stringaerror(17) As String
            stringaerror(0) = Now.Day.ToString
            stringaerror(1) = "/"
            stringaerror(2) = Now.Month.ToString
            stringaerror(3) = "/"
            stringaerror(4) = Now.Year.ToString
            stringaerror(5) = " Ora:"
            stringaerror(6) = Now.Hour
            stringaerror(7) = ":"
            stringaerror(8) = Now.Minute
            stringaerror(9) = " - Error Number: "
            stringaerror(10) = Err.Number
            stringaerror(11) = " Line:"
            stringaerror(12) = Err.Erl
            stringaerror(13) = " in Form "
            stringaerror(14) = Me.Name.ToString
            stringaerror(15) = " - Descrizione Tecnica: "
            stringaerror(16) = Err.Description
            stringaerror(17) = vbCrLf
            System.IO.File.AppendAllText(nomefileerror, String.Concat(stringaerror))
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        clearlista()
        riempilista3()
    End Sub

    ''' <summary>
    ''' Lists matching customers whose column-5 date has the same day and month as DateTimePicker1.
    ''' The year is ignored. The search always uses the contains pattern, whatever RadioButton17–19
    ''' say. Rows are appended one by one, so the grid holds only the matches.
    ''' </summary>
    Private Sub riempilista3()
        Dim Selsql As String
        Dim data_nel_DB As DateTime
        Dim mese_nel_DB As Integer
        Dim giorno_nel_DB As Integer

        Dim criterio2 As String
        criterio2 = ""

        'data
        Dim data_picker As DateTime = DateTimePicker1.Value.Date

        'Apri Connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim criterio As String
        Dim criterio1 As String
        Dim modificacriterio2 As String = ""
        Dim criterioNota As String = ""


        If TextBox1.Text = "*Mostra Tutti*" Then
            criterio = ""
        Else
            criterio = TextBox1.Text
        End If

        If RadioButton1.Checked = True Then modificacriterio2 = "RagioneSociale"
        If RadioButton2.Checked = True Then modificacriterio2 = "Cognome"
        If RadioButton3.Checked = True Then modificacriterio2 = "Nome"
        If RadioButton4.Checked = True Then modificacriterio2 = "CodiceFiscale"
        If RadioButton10.Checked = True Then
            modificacriterio2 = "Cognome"
            criterioNota = "%" & criterio & "%"
            ' In this method the note conditions are wrapped in parentheses, so the whole OR group
            ' combines with the column condition as a single AND term.
            criterio2 = " AND (Nota1 LIKE @nota "
            criterio2 = criterio2 & " OR Nota2 LIKE @nota "
            criterio2 = criterio2 & " OR Nota3 LIKE @nota "
            criterio2 = criterio2 & " OR Nota4 LIKE @nota) "
            criterio = ""
        End If

        'Ricerca riguardante se stessa
        criterio1 = ""

        Dim Quanti1 As Integer
        Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & criterio1 & modificacriterio2 & " LIKE @criterio" & criterio1 & criterio2 & " "

        ' Try/Finally with no Catch: the connection is always closed, but any exception still goes
        ' up to the Button7 handler. Unlike the other list methods, nothing is written to
        ' Error.log here.
        Try
        Dim objCommand1 As MySqlCommand = New MySqlCommand(Selsql, objConnection)
        objCommand1.Parameters.AddWithValue("@criterio", "%" & criterio & "%")
        objCommand1.Parameters.AddWithValue("@nota", criterioNota)
        Dim objDataReader1 As MySqlDataReader = objCommand1.ExecuteReader
        objDataReader1.Read()

        Quanti1 = CInt(objDataReader1.Item(0))
        objDataReader1.Close()

        If Quanti1 > 0 Then

            Selsql = "SELECT * FROM Anagrafica WHERE " & criterio1 & modificacriterio2 & " LIKE @criterio" & criterio1 & criterio2 & " ORDER BY " & modificacriterio2 & ""
            Dim Actcommand As MySqlCommand = New MySqlCommand(Selsql, objConnection)
            Actcommand.Parameters.AddWithValue("@criterio", "%" & criterio & "%")
            Actcommand.Parameters.AddWithValue("@nota", criterioNota)
            Dim ActdataReader As MySqlDataReader = Actcommand.ExecuteReader
            Dim indicepro As Integer
            For indicepro = 0 To Quanti1 - 1
                ActdataReader.Read()
                ' Records with no date are skipped. The row has still been read, so the loop count
                ' stays in step with the count query.
                If IsDBNull(ActdataReader.Item(5)) Then Continue For
                data_nel_DB = CDate(ActdataReader.Item(5))
                'vado a capo e controllo!
                mese_nel_DB = data_nel_DB.Month
                giorno_nel_DB = data_nel_DB.Day

                ' Only month and day are compared, so a match happens in any year.
                If data_picker.Month = mese_nel_DB And data_picker.Day = giorno_nel_DB Then
                    ' One row is added for each match, and the new row is reached as the last row
                    ' (RowCount - 1).
                    DataGridView1.Rows.Add(1)
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = ActdataReader.Item(0)
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = ActdataReader.Item(1).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = ActdataReader.Item(2).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = ActdataReader.Item(3).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = ActdataReader.Item(4).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = ActdataReader.Item(21).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = ActdataReader.Item(24).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = ActdataReader.Item(17).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = ActdataReader.Item(12).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = ActdataReader.Item(13).ToString()
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = ActdataReader.Item(18).ToString()
                End If
            Next indicepro
            ActdataReader.Close()
        End If

        ' The label counts the rows actually shown, not the Count(*) result, because the date
        ' filter drops rows.
        If DataGridView1.RowCount > 1 Then
            Label3.Text = DataGridView1.RowCount & " elementi trovati"
        ElseIf DataGridView1.RowCount = 1 Then
            Label3.Text = DataGridView1.RowCount & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If

        Finally
        'Chiudi connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        stampapraivacy()
    End Sub

    ''' <summary>
    ''' Checks whether DatiFatture has any rows and warns that the header will be missing if it is
    ''' empty. It then opens a preview of PrintDocument1, using the printer named in
    ''' Principale.TextBox8 when that box is not empty. On Error Resume Next skips a failing
    ''' statement, so the preview still opens after a database error.
    ''' </summary>
    Private Sub stampapraivacy()
        On Error Resume Next

        Dim objCommand0 As New MySqlCommand
        'Controlliamo se sono già stati inseriti i dati della propria azienda
        Dim objDataReader0 As MySqlDataReader
        Dim Quanti0 As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        With objCommand0
            .Connection = objConnection
        End With

        ' Only the row count is checked here. The header content itself is read in
        ' PrintDocument1_PrintPage.
        Dim SelSql0 As String = "SELECT count(*) FROM DatiFatture"
        Dim cmd0 As MySqlCommand = New MySqlCommand(SelSql0, objConnection)
        objDataReader0 = cmd0.ExecuteReader
        objDataReader0.Read()

        Quanti0 = CInt(objDataReader0.Item(0))
        objDataReader0.Close()

        If Quanti0 = 0 Then
            MsgBox("Non sono ancora stati inseriti" & vbCr & "i propri dati di intestazione!" & vbCr & vbCr & "La stampa non riporterà l'intestazione.", MsgBoxStyle.Exclamation)
        End If

        'Chiudi connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Draws the one-page form: a full-page background image, then a header from the first
    ''' DatiFatture row, then blank name and place/date lines. On Error Resume Next skips any
    ''' failing statement and keeps drawing. So with an empty DatiFatture the header lines fail one
    ''' by one, and the rest of the page is still printed.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next

        Dim PaginaSin, LocaCMP As String

        'Carattere
        Dim fCorpo As New Font("Arial", 10)
        Dim fCorpoB As Font
        Dim fCorpoT As Font

        'Nuova Connessione
        Dim LocalCommand As New MySqlCommand
        LocaCMP = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        LocalCommand.Connection = objConnection

        ' Page coordinates are in hundredths of an inch by default, so 800 × 1000 covers about 8 ×
        ' 10 inches from the top-left corner.
        e.Graphics.DrawImage(ArcImg.PictureBox4.Image, 0, 0, 800, 1000)

        Dim sql As String
        Dim Actcommand As MySqlCommand
        Dim ActdataReader As MySqlDataReader
        Dim stringadaStampare As String = ""
        fCorpoB = New Font("Arial", 9, FontStyle.Bold)
        fCorpoT = New Font("Arial", 9, FontStyle.Bold)

        'stampo i dati della propria azienda
        sql = "Select * FROM DatiFatture"
        Actcommand = New MySqlCommand(sql, objConnection)
        ActdataReader = Actcommand.ExecuteReader
        ActdataReader.Read()
        ' Reader position 10 holds a file path for the logo. It is drawn only if the file exists
        ' on this machine.
        Dim imagepath As String = ActdataReader.Item(10)
        If System.IO.File.Exists(imagepath) Then
            Dim logo As Image = Image.FromFile(imagepath)
            e.Graphics.DrawImage(logo, 60, 20, 200, 100)
            logo.Dispose()

            ' With a logo the header text starts at x=270, to the right of the 200-wide logo that
            ' starts at x=60. Without a logo the same lines start at x=60.
            stringadaStampare = ActdataReader.Item(1).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoB, Brushes.Black, 270, 20)
            stringadaStampare = ActdataReader.Item(2).ToString() & "   N° " & ActdataReader.Item(3).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoB, Brushes.Black, 270, 40)
            stringadaStampare = "CAP " & ActdataReader.Item(4).ToString() & " - " & ActdataReader.Item(5).ToString() & " - " & ActdataReader.Item(6).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoB, Brushes.Black, 270, 60)
            'partita iva e codice fiscale
            stringadaStampare = "Piva " & ActdataReader.Item(7).ToString() & " - CF " & ActdataReader.Item(8).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoB, Brushes.Black, 270, 80)
            'regione sanitaria
            If ActdataReader.Item(9).ToString() <> "" Then
                stringadaStampare = "Reg. Sanità N° " & ActdataReader.Item(9).ToString()
                e.Graphics.DrawString(stringadaStampare, fCorpoB, Brushes.Black, 270, 100)
            End If
        Else
            stringadaStampare = ActdataReader.Item(1).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoT, Brushes.Black, 60, 20)
            stringadaStampare = ActdataReader.Item(2).ToString() & "   N° " & ActdataReader.Item(3).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoT, Brushes.Black, 60, 40)
            stringadaStampare = "CAP " & ActdataReader.Item(4).ToString() & " - " & ActdataReader.Item(5).ToString() & " - " & ActdataReader.Item(6).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoT, Brushes.Black, 60, 60)
            'partita iva e codice fiscale
            stringadaStampare = "Piva " & ActdataReader.Item(7).ToString() & " - CF " & ActdataReader.Item(8).ToString()
            e.Graphics.DrawString(stringadaStampare, fCorpoT, Brushes.Black, 60, 80)
            'regione sanitaria
            If ActdataReader.Item(9).ToString() <> "" Then
                stringadaStampare = "Reg. Sanità N° " & ActdataReader.Item(9).ToString()
                e.Graphics.DrawString(stringadaStampare, fCorpoT, Brushes.Black, 60, 100)
            End If
        End If

        ' The position-5 text is read before the reader closes and is used for the place on the
        ' signature line. When it is empty, a blank "città" field is printed instead.
        LocaCMP = ActdataReader.Item(5).ToString()

        ActdataReader.Close()

        e.Graphics.DrawString("Sig. __________________________", fCorpo, Brushes.Black, 540, 120)
        e.Graphics.DrawString("Sig. __________________________", fCorpo, Brushes.Black, 60, 210)

        If LocaCMP = "" Then
            e.Graphics.DrawString("città _____________   lì ____/____/________", fCorpo, Brushes.Black, 60, 550)
        Else
            e.Graphics.DrawString(LocaCMP & "   lì ____/____/________", fCorpo, Brushes.Black, 60, 550)
        End If

        'Chiudi connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The fonts are created for each page, so they are disposed at the end of every call.
        fCorpo.Dispose()
        fCorpoB.Dispose()
        fCorpoT.Dispose()
    End Sub

    ''' <summary>
    ''' Runs once the form is visible. The saved search column is applied before the first fill so
    ''' riempilista uses it, and then the SMS button state is set.
    ''' </summary>
    Private Sub zAnagraficaClienti_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        TipoRicerca()
        riempilista()
        ControlloModuloSMS()
    End Sub

    Private Sub ControlloModuloSMS()
        ' The value "0" in Principale.TextBoxSMS turns the SMS button off. Button9 sets this value
        ' itself when its file check fails.
        If Principale.TextBoxSMS.Text = "0" Then
            Button9.Enabled = False
        Else
            Button9.Enabled = True
        End If
    End Sub

    Private Sub TipoRicerca()
        Dim tipo As String
        ' Maps the stored code to a search-column radio button. A code outside "1"–"4" and "10"
        ' leaves the designer default checked.
        tipo = Principale.RicCliTip.Text
        If tipo = "1" Then
            RadioButton1.Checked = True
        ElseIf tipo = "2" Then
            RadioButton2.Checked = True
        ElseIf tipo = "3" Then
            RadioButton3.Checked = True
        ElseIf tipo = "4" Then
            RadioButton4.Checked = True
        ElseIf tipo = "10" Then
            RadioButton10.Checked = True
        End If
    End Sub

    Private Sub PrincCHK2()
        ' Flips Principale.CheckBox2. This runs on every mouse click on a search-column radio
        ' button, even a click on the button that is already checked, so two clicks bring it back
        ' to where it started.
        If Principale.CheckBox2.Checked = True Then
            Principale.CheckBox2.Checked = False
        Else
            Principale.CheckBox2.Checked = True
        End If
    End Sub

    Private Sub RadioButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton1.MouseClick
        PrincCHK2()
    End Sub

    Private Sub RadioButton2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton2.MouseClick
        PrincCHK2()
    End Sub

    Private Sub RadioButton3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton3.MouseClick
        PrincCHK2()
    End Sub

    Private Sub RadioButton4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton4.MouseClick
        PrincCHK2()
    End Sub

    Private Sub RadioButton10_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton10.MouseClick
        PrincCHK2()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Resets to page 1 so every new preview starts from the first page, even if an earlier
        ' print stopped partway.
        paginaIstruzioni = 1
        StampaIstruzioniMontatura()
    End Sub

    Private Sub StampaIstruzioniMontatura()

        Dim objCommand0 As New MySqlCommand
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        On Error Resume Next

        ' Two fixed pages: PictureBox13 is page 1 and PictureBox12 is page 2, each drawn over the
        ' whole printable area.
        Select Case paginaIstruzioni
            Case 1
                e.Graphics.DrawImage(ArcImg.PictureBox13.Image, 0, 0, 800, 1000)
            Case 2
                'cioè l'ultima pagina
                e.Graphics.DrawImage(ArcImg.PictureBox12.Image, 0, 0, 800, 1000)

        End Select

        ' After page 2 the counter goes back to 1, and HasMorePages stays False, so the job ends.
        ' Printing again from the preview dialog then starts at page 1. Trace: the first call
        ' draws page 1, sets HasMorePages and moves to 2; the second call draws page 2, resets to
        ' 1 and returns.
        If paginaIstruzioni = 2 Then
            paginaIstruzioni = 1
            Return
        End If

        e.HasMorePages = True
        paginaIstruzioni += 1
    End Sub

    Private Sub RiempiTabSMSOnLine()
        ' Local Access database in the SMSonLine folder under the program directory, opened with
        ' the Jet OLEDB provider.
        Dim AppelloConnessione As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\SMSonLine\Database.mdb" & ";Persist Security Info=False")
        Dim selsql As String = ""
        'Apri Connessione
        If AppelloConnessione.State = ConnectionState.Closed Then
            AppelloConnessione.Open()
        End If

        ' The table is emptied first, so after this method it holds exactly the customers
        ' currently in the grid.
        selsql = "DELETE * FROM Anagrafica"
        Dim appellocmd As New OleDb.OleDbCommand(selsql, AppelloConnessione)
        Dim appelloRs As OleDb.OleDbDataAdapter = appellocmd.ExecuteScalar()
        Dim appellocounter As Integer = DataGridView1.RowCount
        Dim appelloindice As Integer

        For appelloindice = 0 To appellocounter - 1
            ' Grid cell 3 goes to Nome, cell 2 to Cogome and cell 6 to cell1. Single quotes in the
            ' text are doubled so names like O'Neil stay inside the SQL string. The ID is inserted
            ' without quotes, as a number.
            selsql = "Insert INTO Anagrafica (ID,Nome,Cogome,cell1) values (" & DataGridView1.Item(0, appelloindice).Value & ",'" & DataGridView1.Item(3, appelloindice).Value.ToString().Replace("'", "''") & "','" & DataGridView1.Item(2, appelloindice).Value.ToString().Replace("'", "''") & "','" & DataGridView1.Item(6, appelloindice).Value.ToString().Replace("'", "''") & "')"
            Dim appellocmd1 As New OleDb.OleDbCommand(selsql, AppelloConnessione)
            Dim appelloRs1 As OleDb.OleDbDataAdapter = appellocmd1.ExecuteScalar()
        Next appelloindice

        'Chiudi connessione
        If AppelloConnessione.State = ConnectionState.Open Then
            AppelloConnessione.Close()
        End If

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' The local table is rebuilt from the grid before the emptiness check, so an empty grid
        ' leaves the table empty.
        Principale.PreparaPerSMSOnLine()
        RiempiTabSMSOnLine()

        If DataGridView1.RowCount > 0 Then
            If Principale.ControllaFileSMS = True Then
                Dim appelloIDCLI As String = ""
                Dim appelloindice As Integer
                ' Builds a pipe-separated ID list with a trailing pipe. For example, IDs 4 and 9
                ' give "4|9|". The list is passed to the external program in the startup folder as
                ' its Singolo= argument.
                For appelloindice = 0 To DataGridView1.RowCount - 1
                    appelloIDCLI = appelloIDCLI & DataGridView1.Item(0, appelloindice).Value & "|"
                Next
                Dim myPathh As String = Application.StartupPath & "/Sms_Pub.exe Singolo=" & appelloIDCLI
                Dim p1a As Object = Shell(myPathh, AppWinStyle.NormalFocus)
            Else
                ' If Principale.ControllaFileSMS returns False, the SMS module is marked off and
                ' the button is disabled until TextBoxSMS changes again.
                Principale.TextBoxSMS.Text = "0"
                ControlloModuloSMS()
            End If
        Else
            MsgBox("L'elenco è vuoto!!!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        clearlista()
        riempilistaNote()
    End Sub

    ''' <summary>
    ''' Runs the plain search of riempilista, then keeps only the customers for whom Filtro2 finds
    ''' the TextBox2 text in the table chosen by RadioButton11–16. Visite is the default table. This
    ''' costs one extra query per candidate, and rows are added one at a time with their own index
    ''' j.
    ''' </summary>
    Private Sub riempilistaNote()
        Dim Selsql As String = ""

        On Error GoTo L0
        'Apri Connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Controllo
        Dim criterio As String
        Dim criterio2_STR As String
        Dim criterio1_STR As String
        Dim modificacriterio2 As String = ""
        Dim criterioNota As String = ""
        Dim modellocriterio As String = ""

        Dim criterio3_STR As String

        criterio1_STR = ""
        criterio3_STR = "Visite"

        If TextBox1.Text = "*Mostra Tutti*" Then
            criterio = ""
        Else
            criterio = TextBox1.Text
        End If

        ' An empty TextBox2 becomes the pattern "%%" in Filtro2, which matches any non-null note.
        ' So the customers kept are those with at least one matching row in the chosen table.
        If TextBox2.Text = "*Mostra Tutti*" Then
            criterio2_STR = ""
        Else
            criterio2_STR = TextBox2.Text
        End If

        If RadioButton1.Checked = True Then modificacriterio2 = "RagioneSociale"
        If RadioButton2.Checked = True Then modificacriterio2 = "Cognome"
        If RadioButton3.Checked = True Then modificacriterio2 = "Nome"
        If RadioButton4.Checked = True Then modificacriterio2 = "CodiceFiscale"
        If RadioButton10.Checked = True Then
            modificacriterio2 = "Cognome"
            criterioNota = "%" & criterio & "%"
            criterio1_STR = " AND Nota1 LIKE @nota "
            criterio1_STR = criterio1_STR & " OR Nota2 LIKE @nota "
            criterio1_STR = criterio1_STR & " OR Nota3 LIKE @nota "
            criterio1_STR = criterio1_STR & " OR Nota4 LIKE @nota "
            criterio = ""
        End If

        If RadioButton11.Checked = True Then criterio3_STR = "Visite"
        If RadioButton12.Checked = True Then criterio3_STR = "Occhiali"
        If RadioButton13.Checked = True Then criterio3_STR = "LentiOcchialiSX"
        If RadioButton16.Checked = True Then criterio3_STR = "LentiOcchialiDX"
        If RadioButton14.Checked = True Then criterio3_STR = "LentineScheda"
        If RadioButton15.Checked = True Then criterio3_STR = "Table09"

        Dim objCommand1 As MySqlCommand
        Dim objDataReader1 As MySqlDataReader
        Dim Quanti1 As Integer

        If RadioButton17.Checked = True Then
            Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio" & criterio1_STR
            modellocriterio = criterio & "%"
        End If
        If RadioButton18.Checked = True Then
            Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio" & criterio1_STR
            modellocriterio = "%" & criterio & "%"
        End If
        If RadioButton19.Checked = True Then
            Selsql = "SELECT Count(*) FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio" & criterio1_STR
            modellocriterio = "%" & criterio
        End If

        objCommand1 = New MySqlCommand(Selsql, objConnection)
        objCommand1.Parameters.AddWithValue("@criterio", modellocriterio)
        objCommand1.Parameters.AddWithValue("@nota", criterioNota)
        objDataReader1 = objCommand1.ExecuteReader
        objDataReader1.Read()
        Quanti1 = CInt(objDataReader1.Item(0))
        objDataReader1.Close()

        If Quanti1 > 0 Then
            Dim j As Integer = 0

            If RadioButton17.Checked = True Then
                Selsql = "SELECT * FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio " & criterio1_STR & " ORDER BY " & modificacriterio2 & ""
            End If
            If RadioButton18.Checked = True Then
                Selsql = "SELECT * FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio " & criterio1_STR & " ORDER BY " & modificacriterio2 & ""
            End If
            If RadioButton19.Checked = True Then
                Selsql = "SELECT * FROM Anagrafica WHERE " & modificacriterio2 & " LIKE @criterio " & criterio1_STR & " ORDER BY " & modificacriterio2 & ""
            End If

            Dim Actcommand As MySqlCommand = New MySqlCommand(Selsql, objConnection)
            Actcommand.Parameters.AddWithValue("@criterio", modellocriterio)
            Actcommand.Parameters.AddWithValue("@nota", criterioNota)
            Dim ActdataReader As MySqlDataReader = Actcommand.ExecuteReader
            Dim indicepro As Integer
            For indicepro = 0 To Quanti1 - 1
                ActdataReader.Read()
                ' Item(0) is the customer ID and is converted to Integer for Filtro2. Filtro2 uses
                ' objConnection2 because ActdataReader is still open on objConnection.
                If Filtro2(criterio3_STR, ActdataReader.Item(0), criterio2_STR) = True Then
                    DataGridView1.Rows.Add(1)
                    DataGridView1.Rows(j).Cells(0).Value = ActdataReader.Item(0)
                    DataGridView1.Rows(j).Cells(1).Value = ActdataReader.Item(1).ToString()
                    DataGridView1.Rows(j).Cells(2).Value = ActdataReader.Item(2).ToString()
                    DataGridView1.Rows(j).Cells(3).Value = ActdataReader.Item(3).ToString()
                    DataGridView1.Rows(j).Cells(4).Value = ActdataReader.Item(4).ToString()
                    DataGridView1.Rows(j).Cells(5).Value = ActdataReader.Item(21).ToString()
                    DataGridView1.Rows(j).Cells(6).Value = ActdataReader.Item(24).ToString()
                    DataGridView1.Rows(j).Cells(7).Value = ActdataReader.Item(17).ToString()
                    DataGridView1.Rows(j).Cells(8).Value = ActdataReader.Item(12).ToString()
                    DataGridView1.Rows(j).Cells(9).Value = ActdataReader.Item(32).ToString()
                    DataGridView1.Rows(j).Cells(10).Value = ActdataReader.Item(13).ToString()
                    DataGridView1.Rows(j).Cells(11).Value = ActdataReader.Item(14).ToString()
                    DataGridView1.Rows(j).Cells(12).Value = ActdataReader.Item(15).ToString()
                    DataGridView1.Rows(j).Cells(13).Value = ActdataReader.Item(18).ToString()
                    ' j counts only the rows kept, while indicepro counts every record read.
                    ' Writing by j keeps the grid free of gaps.
                    j = j + 1
                End If
            Next indicepro
            ActdataReader.Close()
        End If


        ' Both branches show the kept rows against the counted candidates. For example, 3 kept out
        ' of 10 gives "Elementi trovati3 su 10".
        If Quanti1 > 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & Quanti1
        ElseIf Quanti1 = 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & Quanti1
        Else
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If

        'Chiudi connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nomefileerror As String = Application.StartupPath & "\Error.log"
            Dim stringaerror(17) As String
            stringaerror(0) = Now.Day.ToString
            stringaerror(1) = "/"
            stringaerror(2) = Now.Month.ToString
            stringaerror(3) = "/"
            stringaerror(4) = Now.Year.ToString
            stringaerror(5) = " Ora:"
            stringaerror(6) = Now.Hour
            stringaerror(7) = ":"
            stringaerror(8) = Now.Minute
            stringaerror(9) = " - Error Number: "
            stringaerror(10) = Err.Number
            stringaerror(11) = " Line:"
            stringaerror(12) = Err.Erl
            stringaerror(13) = " in Form "
            stringaerror(14) = Me.Name.ToString
            stringaerror(15) = " - Descrizione Tecnica: "
            stringaerror(16) = Err.Description
            stringaerror(17) = vbCrLf
            System.IO.File.AppendAllText(nomefileerror, String.Concat(stringaerror))
        Else
        End If
    End Sub
    Public Function Filtro2(ByVal Tabella As String, ByVal IDCli As Integer, ByVal stringa2 As String) As Boolean
        Dim I As Integer = 0
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim selsql As String
        Dim selsql1 As String
        Select Case Tabella
            Case "Visite"
                selsql1 = " Note1 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note2 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note3 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note4 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Dottore LIKE @stringa2 "
                'Filtra data
                Dim datasuDB As DateTime
                ' Dots are turned into slashes so a date typed with dots can parse. When it
                ' parses, DATA is also compared as day/month/year text without zero padding, using
                ' the current culture's date order.
                If DateTime.TryParse(stringa2.Replace(".", "/"), datasuDB) Then
                    selsql1 = selsql1 & " OR DATA LIKE '%" & datasuDB.Day & "/" & datasuDB.Month & "/" & datasuDB.Year & "%' "
                End If

                ' IDCli is an Integer, so only digits are joined into the SQL. The search text is
                ' always passed as the @stringa2 parameter.
                selsql = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & selsql1 & ")"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader

                objCommand2 = New MySqlCommand(selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@stringa2", "%" & stringa2 & "%")
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()
                I = CInt(objDataReader2.Item(0))

                objDataReader2.Close()
            Case "Occhiali"
                selsql1 = " Note1 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note2 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note3 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note4 LIKE @stringa2 "

                selsql = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & selsql1 & ")"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader

                objCommand2 = New MySqlCommand(selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@stringa2", "%" & stringa2 & "%")
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()
                I = CInt(objDataReader2.Item(0))

                objDataReader2.Close()
            Case "LentiOcchialiSX"
                selsql1 = " " & Tabella & ".Note1 LIKE @stringa2 "
                selsql1 = selsql1 & " OR " & Tabella & ".Note2 LIKE @stringa2 "
                selsql1 = selsql1 & " OR " & Tabella & ".Note3 LIKE @stringa2 "
                selsql1 = selsql1 & " OR " & Tabella & ".Note4 LIKE @stringa2 "

                ' The lens tables have no customer column of their own. They are joined to
                ' Occhiali through their Occhiale column, and the customer is checked on
                ' Occhiali.Cliente.
                selsql = "SELECT Count(*) FROM Occhiali INNER JOIN " & Tabella & " ON Occhiali.ID=" & Tabella & ".Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND (" & selsql1 & ")"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader

                objCommand2 = New MySqlCommand(selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@stringa2", "%" & stringa2 & "%")
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()
                I = CInt(objDataReader2.Item(0))

                objDataReader2.Close()
            Case "LentiOcchialiDX"
                selsql1 = " " & Tabella & ".Note1 LIKE @stringa2 "
                selsql1 = selsql1 & " OR " & Tabella & ".Note2 LIKE @stringa2 "
                selsql1 = selsql1 & " OR " & Tabella & ".Note3 LIKE @stringa2 "
                selsql1 = selsql1 & " OR " & Tabella & ".Note4 LIKE @stringa2 "

                selsql = "SELECT Count(*) FROM Occhiali INNER JOIN " & Tabella & " ON Occhiali.ID=" & Tabella & ".Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND (" & selsql1 & ")"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader

                objCommand2 = New MySqlCommand(selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@stringa2", "%" & stringa2 & "%")
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()
                I = CInt(objDataReader2.Item(0))

                objDataReader2.Close()
            Case "LentineScheda"
                selsql1 = " Note1 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note2 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note3 LIKE @stringa2 "
                selsql1 = selsql1 & " OR Note4 LIKE @stringa2 "
                selsql1 = selsql1 & " OR ProduttoreD LIKE @stringa2 "
                selsql1 = selsql1 & " OR ProduttoreS LIKE @stringa2 "
                selsql1 = selsql1 & " OR ModelloD LIKE @stringa2 "
                selsql1 = selsql1 & " OR ModelloS LIKE @stringa2 "
                selsql1 = selsql1 & " OR MaterialeD LIKE @stringa2 "
                selsql1 = selsql1 & " OR MaterialeS LIKE @stringa2 "

                selsql = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & selsql1 & ")"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader

                objCommand2 = New MySqlCommand(selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@stringa2", "%" & stringa2 & "%")
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()
                I = CInt(objDataReader2.Item(0))

                objDataReader2.Close()
            Case "Table09"
                selsql1 = " CampoA2 LIKE @stringa2 "
                selsql1 = selsql1 & " OR CampoA3 LIKE @stringa2 "
                ' In Table09 the customer is matched through CampoA1, compared as quoted text
                ' rather than as a number.
                selsql = "SELECT Count(*) FROM " & Tabella & " WHERE CampoA1='" & IDCli.ToString & "' AND (" & selsql1 & ")"

                Dim objCommand2 As MySqlCommand
                Dim objDataReader2 As MySqlDataReader

                objCommand2 = New MySqlCommand(selsql, objConnection2)
                objCommand2.Parameters.AddWithValue("@stringa2", "%" & stringa2 & "%")
                objDataReader2 = objCommand2.ExecuteReader
                objDataReader2.Read()
                I = CInt(objDataReader2.Item(0))

                objDataReader2.Close()
        End Select

        'Chiudi connessione
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

        ' Only zero against more than zero matters to the caller. The exact count is not used.
        If I > 0 Then
            Filtro2 = True
        Else
            Filtro2 = False
        End If
    End Function

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Help text for the notes search: its filter is added on top of the main column criterion,
        ' not used in place of it.
        MsgBox("La Ricerca PLUS permette di aggiungere un ulteriore filtro al primo criterio di ricerca," & vbCrLf & _
               "Questo secondo filtro coinvolge le note delle visite, delle montature, delle lenti, delle LAC " & vbCrLf & _
               "e i dettagli delle soluzioni per LAC." & vbCrLf & _
               vbCrLf & _
               "ATTENZIONE! Questa ricerca non escude il primo criterio di ricerca!")
    End Sub
End Class
