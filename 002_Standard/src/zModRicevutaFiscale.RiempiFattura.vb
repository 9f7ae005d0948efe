' Loads a stored record from the RicevuteFiscali table into the form through a chain of combo
' boxes. riempimesi lists the distinct months of the year in ComboBox1 into ComboBox9. Picking a
' month runs riempinumeri, which lists that year's and month's receipt numbers in ComboBox7.
' Picking a number runs caricadatifattura and riempifattura, which read the header, VAT rates,
' customer and extra data. All routines share the form's objConnection, opening it when closed,
' and the On Error handlers close it, show a message box and append an entry to Error.log in the
' startup folder.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.IO
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a count query first, then reads exactly that many rows from a second query with the
    ''' same filter; a count of zero shows a placeholder text in ComboBox9 and disables it instead.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errorHand
        Dim objCommand As New MySqlCommand
        'Stabilisco la connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim selezionaanno As String
        selezionaanno = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) as T1"
        Dim commandaa As New MySqlCommand(selezionaanno, objConnection)
        commandaa.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim MYDATAREADERaa As MySqlDataReader = commandaa.ExecuteReader
        MYDATAREADERaa.Read()
        ' count(*) always returns one row, so one Read suffices; the numeric value is converted to
        ' Integer implicitly.
        Dim numeromesi As Integer = MYDATAREADERaa.Item(0)
        MYDATAREADERaa.Close()

        ' Items are cleared before either branch, so a year with no months leaves an empty list
        ' rather than the previous year's months.
        ComboBox9.Items.Clear()
        If numeromesi <> 0 Then
            selezionaanno = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) as T1"
            Dim commanda As New MySqlCommand(selezionaanno, objConnection)
            commanda.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim MYDATAREADERa As MySqlDataReader = commanda.ExecuteReader
            ' One Read per counted month: months 1, 3 and 7 stored for the year give a count of 3,
            ' so EE runs 0 to 2 and three items are added.
            For EE As Integer = 0 To numeromesi - 1
                MYDATAREADERa.Read()
                ComboBox9.Items.Add(MYDATAREADERa.Item(0))
            Next
            MYDATAREADERa.Close()

            ' ComboBox9_SelectedIndexChanged compares against this exact text and runs no query
            ' for it.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True

        Else
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If

        ' Closed on the normal path too, so the connection is not left open after the method
        ' returns without error.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Exit Sub

errorHand:
    ' Any runtime error above jumps here and skips the rest of the method, so ComboBox9 may be
    ' left partly filled. The entry is written as day/month/year and hour:minute, followed by the
    ' error number, form name and description.
    If Err.Number <> 0 Then
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & " " & Err.Number.ToString & " " & " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        Const filename As String = "\Error.log"
        File.AppendAllText(Application.StartupPath & filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    Else
    End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempimesi, filtered by the year in ComboBox1 and the month
    ''' text in ComboBox9, filling ComboBox7 with the Numero of each matching row.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errorHand
        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        Dim selezionafatture As String
        selezionafatture = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
        Dim commandaa As New MySqlCommand(selezionafatture, objConnection)
        commandaa.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        commandaa.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim MYDATAREADERaa As MySqlDataReader = commandaa.ExecuteReader
        MYDATAREADERaa.Read()
        Dim numeromesi As Integer = MYDATAREADERaa.Item(0)
        MYDATAREADERaa.Close()

        ComboBox7.Items.Clear()
        If numeromesi <> 0 Then
            selezionafatture = "SELECT Numero FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
            ' Create Command
            Dim commanda As New MySqlCommand(selezionafatture, objConnection)
            commanda.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            commanda.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim MYDATAREADER As MySqlDataReader = commanda.ExecuteReader
            For FF As Integer = 0 To numeromesi - 1
                MYDATAREADER.Read()

                ComboBox7.Items.Add(MYDATAREADER.Item(0))
            Next
            MYDATAREADER.Close()

            ' Setting SelectedIndex to 0 raises ComboBox7_SelectedIndexChanged, so the first
            ' receipt of the month is loaded straight away.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0

            Else
                ComboBox7.Text = "Selezionare"
            End If


            ComboBox7.Enabled = True

        Else
            ' Disabling ComboBox7 also makes ComboBox9_SelectedIndexChanged skip its first
            ' cancellafattura call on the next month change.
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Exit Sub

errorHand:
    ' Same handler as in riempimesi: closes the connection, informs the user and appends the error
    ' to Error.log.
    If Err.Number <> 0 Then
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & " " & Err.Number.ToString & " " & " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        Const filename As String = "\Error.log"
        File.AppendAllText(Application.StartupPath & filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    Else
    End If
    End Sub


    ''' <summary>
    ''' Discarding every keystroke keeps the user from typing free text, so the combo text used as a
    ''' query parameter comes from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True

    End Sub

    ''' <summary>
    ''' The first cancellafattura call depends only on ComboBox7 being active; the placeholder
    ''' "Selezionare" is excluded so that no receipt numbers are queried for it.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If


    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Loads the chosen receipt before ComboBox8 is enabled and controlloradiobutton is called, in
    ''' that order.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount()
        ' Pages of 20 rows, rounded up: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, 41
        ' rows give Int(3.04) = 3; 0 rows give Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount() / 20) - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the four VAT rates stored for receipt IDF in column 1 of DataGridView2's first four
    ''' rows and passes the same values to riempiiva. It opens the connection when closed and does
    ''' not close it.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim sel As Object = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            Dim com As New MySqlCommand(sel, objConnection)
            Dim res As MySqlDataReader = com.ExecuteReader()
            res.Read()
            DataGridView2.Rows(0).Cells(1).Value = res.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = res.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = res.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = res.Item(3) & "%"
            ' riempiiva receives the four values in the same order as the grid rows, iva1 to iva4.
            riempiiva(res.Item(0), res.Item(1), res.Item(2), res.Item(3))
            res.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    ''' <summary>
    ''' Fallback rates for RiempicomboIVA; as Integer fields they stay 0 until assigned.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    ''' <summary>
    ''' Reads the receipt chosen in ComboBox7 for the year in ComboBox1 and fills header fields, VAT
    ''' grid, optional Table03RF data, customer fields, rows and TextBox23. A customer row is
    ''' inserted when none exists.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo errorHand
        cancellafattura()


        Dim objCommand As New MySqlCommand
        Dim numeroclienti As Integer
        'Stabilisco la connessione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ComboBox1.Enabled = True

        Dim selezionafatture As String
        ' Rows are found by Numero and Anno only; the month in ComboBox9 is not part of this
        ' lookup.
        selezionafatture = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        ' Create Command
        Dim commandaa As New MySqlCommand(selezionafatture, objConnection)
        commandaa.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        commandaa.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim MYDATAREADERa As MySqlDataReader
        MYDATAREADERa = commandaa.ExecuteReader
        MYDATAREADERa.Read()
        ComboBox4.Text = MYDATAREADERa.Item(0).ToString
        TextBox15.Text = MYDATAREADERa.Item(1).ToString
        TextBox16.Text = MYDATAREADERa.Item(2).ToString
        TextBox17.Text = MYDATAREADERa.Item(3).ToString
        ' ARTIVA is a form-level field; a non-empty value decides whether the Table03RF block
        ' below runs.
        ARTIVA = MYDATAREADERa.Item(4).ToString
        MYDATAREADERa.Close()

        selezionafatture = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        ' Create Command
        Dim commanda As New MySqlCommand(selezionafatture, objConnection)
        commanda.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        commanda.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim MYDATAREADERaa2 As MySqlDataReader
        MYDATAREADERaa2 = commanda.ExecuteReader
        MYDATAREADERaa2.Read()
        ' IDf keys the later VAT, Table03RF, customer and Table01 queries, while the Giorno
        ' queries keep using Numero and Anno.
        Dim IDf As Integer = MYDATAREADERaa2.Item(0)
        MYDATAREADERaa2.Close()

        RiempicomboIVA(IDf)


        ' ComboBox6 and TextBox13 are only made visible here; nothing in this method hides them
        ' again.
        If ARTIVA <> "" Then
            selezionafatture = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & IDf & "'"

            Dim commanda1 As New MySqlCommand(selezionafatture, objConnection)
            Dim MYDATAREADER1 As MySqlDataReader
            MYDATAREADER1 = commanda1.ExecuteReader
            MYDATAREADER1.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = MYDATAREADER1.Item(1).ToString
            ComboBox6.Text = MYDATAREADER1.Item(0).ToString
            MYDATAREADER1.Close()
        End If
        ' Reopens the shared connection if the calls above left it closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        selezionafatture = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        ' Create Command
        Dim commandae As New MySqlCommand(selezionafatture, objConnection)
        commandae.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        commandae.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim MYDATAREADERe As MySqlDataReader
        MYDATAREADERe = commandae.ExecuteReader
        MYDATAREADERe.Read()
        ' TextBox1 gets the text form of Giorno; the next query reads the same column again into
        ' GIORNO.
        TextBox1.Text = MYDATAREADERe.Item(0).ToString
        MYDATAREADERe.Close()


        'recupero giorno fattura
        selezionafatture = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        ' Create Command
        Dim commandaf As New MySqlCommand(selezionafatture, objConnection)
        commandaf.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        commandaf.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim MYDATAREADERf As MySqlDataReader
        MYDATAREADERf = commandaf.ExecuteReader
        MYDATAREADERf.Read()
        ' GIORNO receives the raw column value, not its string form.
        GIORNO = MYDATAREADERf.Item(0)
        MYDATAREADERf.Close()

        Dim esisterif As Integer = 0 'devo vedere se esiste in anagrafica

        selezionafatture = "SELECT count(*) FROM ClienteRicevutaFiscale WHERE Fattura = " & IDf & ""
        ' Create Command
        Dim commandez As New MySqlCommand(selezionafatture, objConnection)
        Dim MYDATAREADERz As MySqlDataReader
        MYDATAREADERz = commandez.ExecuteReader
        MYDATAREADERz.Read()
        numeroclienti = MYDATAREADERz.Item(0)
        MYDATAREADERz.Close()

        ' With a count above zero the existing row only sets the ComboBox8 selection; the text
        ' fields are filled by the common SELECT below.
        If numeroclienti > 0 Then

            selezionafatture = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IDf & ""

            ' Create Command
            Dim commandap As New MySqlCommand(selezionafatture, objConnection)
            Dim MYDATAREADERp As MySqlDataReader
            MYDATAREADERp = commandap.ExecuteReader
            MYDATAREADERp.Read()
            If MYDATAREADERp.Item(0).ToString <> "" And MYDATAREADERp.Item(1).ToString <> "" Then
                ' The text must match an entry of ComboBox8 exactly, in the form "RagSociale (Cognome
                ' Nome)" when both company and surname are set, "Cognome Nome" with no company,
                ' otherwise the company alone.
                ComboBox8.SelectedItem = MYDATAREADERp.Item(0).ToString & " (" & MYDATAREADERp.Item(1).ToString & " " & MYDATAREADERp.Item(2).ToString & ")"
            ElseIf MYDATAREADERp.Item(0).ToString = "" And MYDATAREADERp.Item(1).ToString <> "" Then
                ComboBox8.SelectedItem = MYDATAREADERp.Item(1).ToString & " " & MYDATAREADERp.Item(2).ToString
            Else
                ComboBox8.SelectedItem = MYDATAREADERp.Item(0).ToString
            End If
            MYDATAREADERp.Close()
        Else

            ' Without a customer row the receipt gets a placeholder one, RagSociale 'Nessun Dato',
            ' other fields empty and Intestazione 'R', so the SELECT after this block finds a row
            ' after a successful insert.
            selezionafatture = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDf & ",'Nessun Dato','','','','','','','','','','','R')"
            Dim commandav As New MySqlCommand(selezionafatture, objConnection)
            Dim MYDATAREADERm As MySqlDataAdapter
            MYDATAREADERm = commandav.ExecuteScalar


        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Column mapping: 0 RagSociale to TextBox20, 1 Cognome to TextBox19, 2 Nome to TextBox21,
        ' 3 Via to TextBox4, 4 N to TextBox5, 5 CAP to TextBox7, 6 Città to TextBox3, 7 Piva to
        ' TextBox8, 8 CF to TextBox9, 9 Stato to TextBox18, 10 Provincia to TextBox22;
        ' Intestazione is selected but not shown.
        selezionafatture = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IDf & ""

        ' Create Command
        Dim commandag As New MySqlCommand(selezionafatture, objConnection)
        Dim MYDATAREADERg As MySqlDataReader
        MYDATAREADERg = commandag.ExecuteReader
        MYDATAREADERg.Read()
        TextBox20.Text = MYDATAREADERg.Item(0).ToString
        TextBox19.Text = MYDATAREADERg.Item(1).ToString
        TextBox21.Text = MYDATAREADERg.Item(2).ToString
        TextBox3.Text = MYDATAREADERg.Item(6).ToString
        TextBox4.Text = MYDATAREADERg.Item(3).ToString
        TextBox5.Text = MYDATAREADERg.Item(4).ToString
        TextBox7.Text = MYDATAREADERg.Item(5).ToString
        TextBox18.Text = MYDATAREADERg.Item(9).ToString
        TextBox8.Text = MYDATAREADERg.Item(7).ToString
        TextBox9.Text = MYDATAREADERg.Item(8).ToString
        TextBox22.Text = MYDATAREADERg.Item(10).ToString
        MYDATAREADERg.Close()
        ' esisterif is set to 1 unconditionally, so riempicampicliente is called on every pass
        ' that reaches this point.
        esisterif = 1

        If esisterif = 1 Then
            riempicampicliente()
        End If

        ' caricadatifattura counts DataGridView1 rows only after this method returns, so the page
        ' count reflects the rows filled here.
        riempirighefattura()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' count(CampoA8) counts only non-null values; when several rows match, TextBox23 gets only
        ' the first row the reader returns.
        selezionafatture = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & IDf & "'"
        ' Create Command
        Dim commandaz As New MySqlCommand(selezionafatture, objConnection)
        Dim MYDATAREADERz6 As MySqlDataReader
        MYDATAREADERz6 = commandaz.ExecuteReader
        MYDATAREADERz6.Read()
        Dim numero1 As Integer = MYDATAREADERz6.Item(0)
        MYDATAREADERz6.Close()

        If numero1 > 0 Then

            selezionafatture = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & IDf & "'"
            ' Create Command
            Dim commanday As New MySqlCommand(selezionafatture, objConnection)
            Dim MYDATAREADERy As MySqlDataReader
            MYDATAREADERy = commanday.ExecuteReader
            MYDATAREADERy.Read()
            TextBox23.Text = MYDATAREADERy.Item(0).ToString
            MYDATAREADERy.Close()
        End If
        ' Closing here leaves the connection closed for the next handler in the chain.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Exit Sub

errorHand:
    ' Any error skips the remaining steps, so fields read later keep whatever they held before;
    ' the connection is closed and the error logged as in riempimesi.
    If Err.Number <> 0 Then
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & " " & Err.Number.ToString & " " & " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        Const filename As String = "\Error.log"
        File.AppendAllText(Application.StartupPath & filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    Else
    End If
    End Sub

End Class
