' Rewrites an existing receipt in MySQL from the values on this form, and keeps three amount
' fields to numeric input. emettifattura looks up the receipt ID by number and year, then updates
' the receipt row, copies the company data from DatiFatture into IntestazioneRicevutaFiscale,
' refreshes the customer block in ClienteRicevutaFiscale, replaces the line items from
' DataGridView1 and appends a row to Operazioni. Every step uses the form-level objConnection,
' opened once at the start. The ID read first keys each later write, so that lookup must succeed
' before anything else runs. The other handlers filter keystrokes, clear the 0,00 placeholder on
' click, and reset the number choice when the year changes.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole save as one sequence on one open connection, in a fixed order: ID lookup,
    ''' receipt update, header copy, customer copy, line items, then the log entry.
    ''' </summary>
    Private Sub emettifattura()
        ' Any runtime error jumps to errore, which closes the connection, shows the error number
        ' and appends a line to Error.log. A normal run also falls through to errore, but
        ' Err.Number is then 0, so nothing more happens there.
        On Error GoTo errore
        Dim objCommandtbr As New MySqlCommand()
        objConnection.Open()
        objCommandtbr.Connection = objConnection
        Dim anno As Integer
        Dim giorno As Integer
        Dim mese As Integer
        With Date.Now.Date
            giorno = .Day
            mese = .Month
            anno = .Year
        End With
        ' Number and year come from ComboBox7 and ComboBox1, so those two selections decide which
        ' receipt is rewritten.
        Dim Sql As String = "SELECT ID FROM RicevuteFiscali WHERE Numero=@numero AND Anno=@anno"
        Dim da As MySqlCommand = New MySqlCommand(Sql, objConnection)
        da.Parameters.AddWithValue("@numero", ComboBox7.Text)
        da.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim dr As MySqlDataReader
        dr = da.ExecuteReader()
        ' If no receipt matches, Read returns False, and reading dr(0) raises an error that goes
        ' to errore before any update runs.
        dr.Read()
        Dim id As Integer = dr(0)
        dr.Close()

        ' Giorno takes today's day, while Mese and Anno keep the values chosen on the form.
        Sql = "UPDATE RicevuteFiscali SET Numero=@numero,Giorno=@giorno,Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=@id"
        Dim dac As MySqlCommand = New MySqlCommand(Sql, objConnection)
        dac.Parameters.AddWithValue("@numero", ComboBox7.Text)
        dac.Parameters.AddWithValue("@giorno", GIORNO)
        dac.Parameters.AddWithValue("@mese", ComboBox9.Text)
        dac.Parameters.AddWithValue("@anno", ComboBox1.Text)
        dac.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        dac.Parameters.AddWithValue("@st", TextBox15.Text)
        dac.Parameters.AddWithValue("@sin", TextBox16.Text)
        dac.Parameters.AddWithValue("@sim", TextBox17.Text)
        dac.Parameters.AddWithValue("@id", id)
        ' ExecuteScalar only runs the statement here; an UPDATE returns no scalar, so the variable
        ' is never used afterwards.
        Dim da2 As MySqlDataAdapter = dac.ExecuteScalar

        'PRENDO I DATI DELLA PROPRIA SOCIETA'
        Dim nome As String
        Dim via As String
        Dim n As String
        Dim cap As String
        Dim citta As String
        Dim stato As String
        Dim piva As String
        Dim cf As String
        Dim reg As String
        Dim logo As String
        ' Only the first row of DatiFatture is read, and its fields are taken by ordinal 1 to 10,
        ' skipping column 0. The copy is correct only while the table keeps that column order.
        Sql = "SELECT * FROM DatiFatture"
        Dim dac1 As MySqlCommand = New MySqlCommand(Sql, objConnection)
        Dim dr1 As MySqlDataReader
        dr1 = dac1.ExecuteReader()
        dr1.Read()
        nome = dr1(1).ToString
        via = dr1(2).ToString
        n = dr1(3).ToString
        cap = dr1(4).ToString
        citta = dr1(5).ToString
        stato = dr1(6).ToString
        piva = dr1(7).ToString
        cf = dr1(8).ToString
        reg = dr1(9).ToString
        logo = dr1(10).ToString

        dr1.Close()

        ' The header row for this receipt is overwritten with the current company data. Reissuing
        ' an old receipt therefore shows today's company details.
        Sql = "UPDATE IntestazioneRicevutaFiscale SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=@fattura"
        dac1 = New MySqlCommand(Sql, objConnection)
        dac1.Parameters.AddWithValue("@nome", nome)
        dac1.Parameters.AddWithValue("@via", via)
        dac1.Parameters.AddWithValue("@n", n)
        dac1.Parameters.AddWithValue("@cap", cap)
        dac1.Parameters.AddWithValue("@citta", citta)
        dac1.Parameters.AddWithValue("@stato", stato)
        dac1.Parameters.AddWithValue("@piva", piva)
        dac1.Parameters.AddWithValue("@cf", cf)
        dac1.Parameters.AddWithValue("@reg", reg)
        dac1.Parameters.AddWithValue("@logo", logo)
        dac1.Parameters.AddWithValue("@fattura", id)
        Dim da1 As MySqlDataAdapter = dac1.ExecuteScalar

        ' CLIENTE is indexed by the position selected in ComboBox8. The count decides whether the
        ' customer still exists in Anagrafica before its row is read.
        Sql = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim objCount As MySqlCommand = New MySqlCommand(Sql, objConnection)
        Dim drCount As MySqlDataReader
        drCount = objCount.ExecuteReader
        drCount.Read()
        Dim conta As Integer = drCount(0)
        drCount.Close()
        ' Exactly one match takes the data from the database. Zero matches, for example after the
        ' customer was deleted, falls to the Else branch.
        If conta = 1 Then

            Sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim dac2 As MySqlCommand = New MySqlCommand(Sql, objConnection)
            Dim dr2 As MySqlDataReader
            dr2 = dac2.ExecuteReader()
            dr2.Read()
            Dim prov As Object
            ' Anagrafica fields are read by ordinal and not in table order: province comes from
            ' column 31 and country from column 11, so a schema change would silently shift these
            ' values.
            nome = dr2(1).ToString
            via = dr2(2).ToString
            n = dr2(3).ToString
            cap = dr2(4).ToString
            citta = dr2(5).ToString
            piva = dr2(6).ToString
            cf = dr2(7).ToString
            prov = dr2(31).ToString
            stato = dr2(11).ToString

            dr2.Close()
            Dim intest As Object = ""
            ' The Intestazione code is R when RadioButton1 is checked and CN otherwise. Both
            ' branches compute it the same way.
            If RadioButton1.Checked = True Then
                intest = "R"
            Else
                intest = "CN"
            End If

            Sql = "UPDATE ClienteRicevutaFiscale SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intest  WHERE Fattura=@fattura"
            Dim dac3 As MySqlCommand = New MySqlCommand(Sql, objConnection)
            dac3.Parameters.AddWithValue("@nome", nome)
            dac3.Parameters.AddWithValue("@via", via)
            dac3.Parameters.AddWithValue("@n", n)
            dac3.Parameters.AddWithValue("@cap", cap)
            dac3.Parameters.AddWithValue("@citta", citta)
            dac3.Parameters.AddWithValue("@piva", piva)
            dac3.Parameters.AddWithValue("@cf", cf)
            dac3.Parameters.AddWithValue("@stato", stato)
            dac3.Parameters.AddWithValue("@prov", prov)
            dac3.Parameters.AddWithValue("@intest", intest)
            dac3.Parameters.AddWithValue("@fattura", id)
            Dim da3 As MySqlDataAdapter = dac3.ExecuteScalar
        Else
            ' Chr(13) splits the warning over two lines. The receipt is then saved with the
            ' customer fields currently shown on the form.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La ricevuta fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            Dim intest As Object = ""
            If RadioButton1.Checked = True Then
                intest = "R"
            Else
                intest = "CN"
            End If
            Sql = "UPDATE ClienteRicevutaFiscale SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intest WHERE Fattura=@fattura"
            Dim dac3 As MySqlCommand = New MySqlCommand(Sql, objConnection)
            dac3.Parameters.AddWithValue("@nome", ComboBox1.Text)
            dac3.Parameters.AddWithValue("@via", TextBox8.Text)
            dac3.Parameters.AddWithValue("@n", TextBox3.Text)
            dac3.Parameters.AddWithValue("@cap", TextBox4.Text)
            dac3.Parameters.AddWithValue("@citta", TextBox5.Text)
            dac3.Parameters.AddWithValue("@piva", TextBox7.Text)
            dac3.Parameters.AddWithValue("@cf", TextBox9.Text)
            dac3.Parameters.AddWithValue("@stato", TextBox18.Text)
            dac3.Parameters.AddWithValue("@prov", TextBox22.Text)
            dac3.Parameters.AddWithValue("@intest", intest)
            dac3.Parameters.AddWithValue("@fattura", id)
            Dim da3 As MySqlDataAdapter = dac3.ExecuteScalar
        End If

        ' All existing line items for this receipt are deleted and then reinserted from the grid,
        ' so rows removed in the grid disappear. For example, a grid with 3 rows leaves exactly 3
        ' rows in ContenutoRicevutaFiscale.
        Sql = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & id & ""
        Dim dac4 As MySqlCommand = New MySqlCommand(Sql, objConnection)
        Dim da4 As MySqlDataAdapter = dac4.ExecuteScalar

        'RIMETTO LE FUNZIONI IN TABELLA
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Cells are read by position: 0 quantity, 1 unit price, 2 description, 3 unit, 4
            ' discount, 6 VAT label, 7 an extra value.
            Dim una As String = DataGridView1.Rows(i).Cells(3).Value
            Dim quan As String = DataGridView1.Rows(i).Cells(0).Value
            Dim prezz As String = DataGridView1.Rows(i).Cells(1).Value
            Dim desc As String = DataGridView1.Rows(i).Cells(2).Value
            Dim sconto As String = DataGridView1.Rows(i).Cells(4).Value
            Dim iva As String = DataGridView1.Rows(i).Cells(6).Value
            Dim ali As String = DataGridView1.Rows(i).Cells(7).Value
            Dim aliq As Double
            ' Maps the VAT label to a fraction, for example "10" becomes 0.1 and "Esente" becomes
            ' 0.0. Any other label matches none of the four tests.
            If iva = "4" Then
                aliq = 0.04
            End If
            If iva = "10" Then
                aliq = 0.1
            End If
            If iva = "20" Then
                aliq = 0.2
            End If
            If iva = "Esente" Then
                aliq = 0.0
            End If
            Sql = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (@fattura,@desc,@una,@quan,@prezz,@aliq,@sconto)"

            Dim dac5 As MySqlCommand = New MySqlCommand(Sql, objConnection)
            dac5.Parameters.AddWithValue("@fattura", CStr(id))
            dac5.Parameters.AddWithValue("@desc", desc)
            dac5.Parameters.AddWithValue("@una", una)
            dac5.Parameters.AddWithValue("@quan", quan)
            dac5.Parameters.AddWithValue("@prezz", prezz)
            dac5.Parameters.AddWithValue("@sconto", sconto)
            ' The rate is passed as a number, so it does not depend on the current culture.
            dac5.Parameters.AddWithValue("@aliq", aliq)
            dac5.Parameters.AddWithValue("@ali", ali)
            Dim da5 As MySqlDataAdapter = dac5.ExecuteScalar
        Next

        'MESSAGGIO GENERALE

        If objConnection.State = System.Data.ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim msg As String
        msg = Principale.TextBox6.Text
        Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
        Dim dac6 As MySqlCommand = New MySqlCommand(Sql, objConnection)
        dac6.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
        ' Ora joins the date with hour, minute and second without zero padding, so 9:05:03 is
        ' written as 9:5:3.
        dac6.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text records the receipt number and year from the form, and the user comes from
        ' Principale.TextBox6.
        dac6.Parameters.AddWithValue("@testo", "Visualizzata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        dac6.Parameters.AddWithValue("@utente", msg)
        Dim da6 As MySqlDataAdapter = dac6.ExecuteScalar
        If objConnection.State = System.Data.ConnectionState.Open Then
            objConnection.Close()
        End If

        ' After a successful run, the connection is closed here before the flow reaches errore.
        drCount.Close()
        If objConnection.State = System.Data.ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            If objConnection.State = System.Data.ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line starts with the date and time in day/month/year and hour:minute form,
            ' followed by Err.Erl, the error number, the form name and the error description.
            IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            Exit Sub
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Keeps only digits, backspace (8) and comma (44); setting Handled drops any other key.
        ' The comma allows decimal amounts such as 12,50.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the 0,00 placeholder on click so the user can type a value without deleting it
        ' first. Any other content is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same 0,00 placeholder clearing as TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same 0,00 placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The placeholder Selezionare is ignored. Any real year enables the month box and fills it
        ' through riempimesi, then disables and empties the number box and calls cancellafattura,
        ' so a number chosen for the previous year cannot stay selected.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub

End Class
