' Saves an existing fiscal receipt back to MySQL and handles the form controls that feed it.
' emettifattura finds the receipt ID by number and year, then rewrites the receipt's header,
' issuer block, customer block and line items in that order on the shared objConnection, and
' finally adds an entry to Operazioni. Choosing a year drives riempimesi, which fills the month
' combo with the months that have receipts in that year. The three amount boxes accept only
' digits, backspace and comma, and drop a "0,00" placeholder when clicked. Errors in both database
' routines are shown to the user and appended to Error.log in the application folder.
Option Explicit On
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.IO

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day number that emettifattura writes into the Giorno column; it is concatenated straight
    ''' into the SQL text rather than passed as a parameter.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Month selector, filled by riempimesi and saved as the receipt's Mese.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These three boxes are saved as the ST, SIN and SIM columns and are restricted to
    ''' comma-decimal input by their KeyPress handlers.
    ''' </summary>
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    '^^^^^^^^^^^^^^FUNZIONE PER L'EMISSIONE DELLA FATTURA^^^^^^^^^^^^^^^^^^
    Private Sub emettifattura()
        Dim aliquota As Double
        ' From here on, any runtime error jumps to Err_emettii; statements already run stay
        ' applied, because no transaction wraps them.
        On Error GoTo Err_emettii
        Dim cmd2 As New MySqlCommand
        ' Open is called without checking the state, so the connection must be closed on entry, or
        ' the call fails and control goes to the error handler.
        objConnection.Open()
        cmd2.Connection = objConnection

        Dim cmdz, cmdid, cmdup, cmdint, cmdcount, cmdcli, cmdupcli, cmdupcli2, cmddel, cmdins, cmdop As MySqlCommand
        Dim drt, drid, drcount, drcli As MySqlDataReader
        Dim daup, daint, daupcli, daupcli2, dadel, dains, daop As MySqlDataAdapter
        Dim str5 As String
        Dim nomeristfatt, via, numero, cap, citta, stato, piva, cf, reg, logo, utente As String
        Dim intestazione, intestazione2, prov As Object
        Dim idfatt As Integer
        Dim i As Integer
        Dim descrizione, unita, quantita, codice, prezzouni, iva, sconto As String
        Dim oggi As Date
        Dim giornois, aniois, annoiis As Integer
        oggi = Date.Now.Date
        giornois = oggi.Day
        aniois = oggi.Month
        annoiis = oggi.Year
        str5 = "SELECT ID FROM RicevuteFiscali WHERE Numero=@numero AND Anno=@anno"
        cmdid = New MySqlCommand(str5, objConnection)
        cmdid.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmdid.Parameters.AddWithValue("@anno", ComboBox1.Text)
        ' If no receipt matches this number and year, Read returns False and reading Item(0)
        ' raises an error that is handled at Err_emettii.
        drid = cmdid.ExecuteReader
        drid.Read()
        idfatt = drid.Item(0)
        drid.Close()
        ' Rewrites the header row located by the ID just read, so the number and year in the
        ' combos both find the row and overwrite those same values.
        str5 = "UPDATE RicevuteFiscali SET Numero=@numero,Giorno=" & GIORNO & ",Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=" & idfatt & ""
        cmdup = New MySqlCommand(str5, objConnection)
        cmdup.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmdup.Parameters.AddWithValue("@mese", ComboBox9.Text)
        cmdup.Parameters.AddWithValue("@anno", ComboBox1.Text)
        cmdup.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        cmdup.Parameters.AddWithValue("@st", TextBox15.Text)
        cmdup.Parameters.AddWithValue("@sin", TextBox16.Text)
        cmdup.Parameters.AddWithValue("@sim", TextBox17.Text)
        daup = cmdup.ExecuteScalar
        ' Only the first row of DatiFatture is read; columns 1 to 10 are the issuer's details by
        ' position, so a change to that table's column order changes what is copied.
        str5 = "SELECT * FROM DatiFatture"
        cmdz = New MySqlCommand(str5, objConnection)
        drt = cmdz.ExecuteReader
        drt.Read()
        nomeristfatt = drt.Item(1).ToString
        via = drt.Item(2).ToString
        numero = drt.Item(3).ToString
        cap = drt.Item(4).ToString
        citta = drt.Item(5).ToString
        stato = drt.Item(6).ToString
        piva = drt.Item(7).ToString
        cf = drt.Item(8).ToString
        reg = drt.Item(9).ToString
        logo = drt.Item(10).ToString
        drt.Close()
        ' Copies the issuer details onto this receipt's own issuer record, so the receipt keeps
        ' the values that are current when it is saved.
        str5 = "UPDATE IntestazioneRicevutaFiscale SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=" & idfatt & ""
        cmdint = New MySqlCommand(str5, objConnection)
        cmdint.Parameters.AddWithValue("@nome", nomeristfatt)
        cmdint.Parameters.AddWithValue("@via", via)
        cmdint.Parameters.AddWithValue("@n", numero)
        cmdint.Parameters.AddWithValue("@cap", cap)
        cmdint.Parameters.AddWithValue("@citta", citta)
        cmdint.Parameters.AddWithValue("@stato", stato)
        cmdint.Parameters.AddWithValue("@piva", piva)
        cmdint.Parameters.AddWithValue("@cf", cf)
        cmdint.Parameters.AddWithValue("@reg", reg)
        cmdint.Parameters.AddWithValue("@logo", logo)
        daint = cmdint.ExecuteScalar
        ' The customer ID is taken from CLIENTE at the position selected in ComboBox8; the count
        ' decides whether the customer record still exists.
        str5 = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        cmdcount = New MySqlCommand(str5, objConnection)
        drcount = cmdcount.ExecuteReader
        drcount.Read()
        Dim conta As Integer = drcount.Item(0)
        drcount.Close()
        ' Exactly one matching row means the customer is still registered, so their stored details
        ' are copied; any other count falls back to what the form shows.
        If conta = 1 Then
            str5 = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            cmdcli = New MySqlCommand(str5, objConnection)
            drcli = cmdcli.ExecuteReader
            drcli.Read()
            nomeristfatt = drcli.Item(1).ToString
            via = drcli.Item(2).ToString
            numero = drcli.Item(3).ToString
            cap = drcli.Item(4).ToString
            citta = drcli.Item(5).ToString
            piva = drcli.Item(6).ToString
            cf = drcli.Item(7).ToString
            ' Columns are read by position, so Prov comes from column 31 and Stato from column 11,
            ' not in the order they appear in the UPDATE.
            prov = drcli.Item(31).ToString
            stato = drcli.Item(11).ToString
            drcli.Close()
            intestazione = ""
            ' RadioButton1 chooses how the customer heading is stored: "R" when checked, "CN"
            ' otherwise.
            If RadioButton1.Checked Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If
            str5 = "UPDATE ClienteRicevutaFiscale SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione  WHERE Fattura=" & idfatt & ""
            cmdupcli = New MySqlCommand(str5, objConnection)
            cmdupcli.Parameters.AddWithValue("@nome", nomeristfatt)
            cmdupcli.Parameters.AddWithValue("@via", via)
            cmdupcli.Parameters.AddWithValue("@n", numero)
            cmdupcli.Parameters.AddWithValue("@cap", cap)
            cmdupcli.Parameters.AddWithValue("@citta", citta)
            cmdupcli.Parameters.AddWithValue("@piva", piva)
            cmdupcli.Parameters.AddWithValue("@cf", cf)
            cmdupcli.Parameters.AddWithValue("@stato", stato)
            cmdupcli.Parameters.AddWithValue("@prov", prov)
            cmdupcli.Parameters.AddWithValue("@intestazione", intestazione)
            daupcli = cmdupcli.ExecuteScalar
        Else
            ' Warns the user that the customer record is gone, then saves the customer block from
            ' the text boxes on the form instead.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La ricevuta fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            intestazione2 = ""
            If RadioButton1.Checked Then
                intestazione2 = "R"
            Else
                intestazione2 = "CN"
            End If
            str5 = "UPDATE ClienteRicevutaFiscale SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione WHERE Fattura=" & idfatt & ""
            cmdupcli2 = New MySqlCommand(str5, objConnection)
            cmdupcli2.Parameters.AddWithValue("@nome", ComboBox1.Text)
            cmdupcli2.Parameters.AddWithValue("@via", TextBox8.Text)
            cmdupcli2.Parameters.AddWithValue("@n", TextBox3.Text)
            cmdupcli2.Parameters.AddWithValue("@cap", TextBox4.Text)
            cmdupcli2.Parameters.AddWithValue("@citta", TextBox5.Text)
            cmdupcli2.Parameters.AddWithValue("@piva", TextBox7.Text)
            cmdupcli2.Parameters.AddWithValue("@cf", TextBox9.Text)
            cmdupcli2.Parameters.AddWithValue("@stato", TextBox18.Text)
            cmdupcli2.Parameters.AddWithValue("@prov", TextBox22.Text)
            cmdupcli2.Parameters.AddWithValue("@intestazione", intestazione2)
            daupcli2 = cmdupcli2.ExecuteScalar
        End If
        ' All existing line items for this receipt are deleted first, and then every grid row is
        ' inserted again, so saving twice does not duplicate items.
        str5 = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & idfatt & ""
        cmddel = New MySqlCommand(str5, objConnection)
        dadel = cmddel.ExecuteScalar
        ' Grid columns map by position: 0 unit, 1 quantity, 3 description, 4 unit price, 6 VAT
        ' label, 7 discount.
        For i = 0 To DataGridView1.RowCount - 1
            descrizione = DataGridView1.Rows(i).Cells(3).Value
            unita = DataGridView1.Rows(i).Cells(0).Value
            quantita = DataGridView1.Rows(i).Cells(1).Value
            codice = DataGridView1.Rows(i).Cells(2).Value
            prezzouni = DataGridView1.Rows(i).Cells(4).Value
            iva = DataGridView1.Rows(i).Cells(6).Value
            sconto = DataGridView1.Rows(i).Cells(7).Value
            ' The VAT label becomes a fraction: for example "10" gives 0.1 and "Esente" gives 0;
            ' the fraction is what AliquotaIVA stores.
            If iva = "4" Then
                aliquota = 0.04
            End If
            If iva = "10" Then
                aliquota = 0.1
            End If
            If iva = "20" Then
                aliquota = 0.2
            End If
            If iva = "Esente" Then
                aliquota = 0
            End If
            str5 = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & idfatt & ",@descrizione,@un,@quantita,@prezzouni,@aliquota,@sconto)"
            cmdins = New MySqlCommand(str5, objConnection)
            cmdins.Parameters.AddWithValue("@descrizione", descrizione)
            cmdins.Parameters.AddWithValue("@un", unita)
            cmdins.Parameters.AddWithValue("@quantita", quantita)
            cmdins.Parameters.AddWithValue("@prezzouni", prezzouni)
            ' The rate is passed as a number, so it does not depend on the current culture.
            cmdins.Parameters.AddWithValue("@aliquota", aliquota)
            cmdins.Parameters.AddWithValue("@sconto", sconto)
            dains = cmdins.ExecuteScalar
        Next
        ' Reopens the connection if it was closed before the log entry is written.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The user name for the log is read from a text box on the Principale form, so that form
        ' must be loaded.
        utente = My.Forms.Principale.TextBox6.Text
        str5 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
        cmdop = New MySqlCommand(str5, objConnection)
        cmdop.Parameters.AddWithValue("@data", My.Forms.Principale.DataMySql(Now.Date, "D"))
        ' The time is joined without zero padding, so 9:05:03 is stored after the date as "9:5:3".
        cmdop.Parameters.AddWithValue("@ora", My.Forms.Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text names the receipt by its number and year from the combos.
        cmdop.Parameters.AddWithValue("@testo", "Visualizzata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmdop.Parameters.AddWithValue("@utente", utente)
        daop = cmdop.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        drcount.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Err_emettii:
        ' Closes the connection first so the next database routine can open it again, then reports
        ' the error and appends date, time, error number and description to Error.log.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Lets through digits, backspace (code 8) and comma (code 44); any other key is swallowed,
        ' so "12,50" can be typed but "12.50" cannot.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' This clears the clicked box, only when it holds exactly "0,00".
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same rule as TextBox15: the box is emptied only when its text is exactly "0,00".
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same rule as TextBox15: the box is emptied only when its text is exactly "0,00".
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' "Selezionare" is the placeholder, so choosing it does nothing; a real year refills the
        ' months and resets the number combo to empty and disabled.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            Call riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            Call cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have receipts in the selected year, or
    ''' disables it with a message when there are none.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Err_riempimesi
        Dim cmd2 As New MySqlCommand
        Dim cmd As MySqlCommand
        ' Opens only when closed, so it can run whether or not a caller already holds the
        ' connection open, and it closes the connection again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection
        Dim drrx As MySqlDataReader
        Dim str As String
        Dim nr As Integer
        ' The count is read first so the loop below knows how many month rows to read from the
        ' second query.
        str = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@anno)"
        cmd = New MySqlCommand(str, objConnection)
        cmd.Parameters.AddWithValue("@anno", ComboBox1.Text)
        drrx = cmd.ExecuteReader
        drrx.Read()
        nr = drrx.Item(0) 'CONTEGGIO DOCUMENTI
        drrx.Close()
        ' Old months are cleared before refilling, so switching years never leaves months from the
        ' previous year.
        ComboBox9.Items.Clear()
        If nr <> 0 Then
            str = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@anno)"
            Dim cmd3 As New MySqlCommand(str, objConnection)
            cmd3.Parameters.AddWithValue("@anno", ComboBox1.Text)
            Dim dataread3 As MySqlDataReader = cmd3.ExecuteReader
            Dim i As Integer
            ' Reads exactly nr rows; with 3 distinct months, indexes 0 to 2 each add one month to
            ' the list.
            For i = 0 To nr - 1
                dataread3.Read()
                ComboBox9.Items.Add(dataread3.Item(0)) 'SELEZIONO IL NOME DEI MESI DELLA RICEVUTA
            Next
            dataread3.Close()
            ' The placeholder text stays until the user picks a month.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Err_riempimesi:
        ' Reports the error and appends date, time, error number and description to Error.log in
        ' the startup folder.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub


End Class
