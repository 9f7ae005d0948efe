' Rewrites a saved invoice from the values on the form and supports the form's year, month and
' amount fields. emettifattura finds the invoice ID from the number and year combos. It then
' updates the header, copies the seller data and the customer record into the invoice's own
' tables, replaces every line item from the grid inside a transaction, and logs the change in
' Operazioni. riempimesi runs when a year is picked in ComboBox1 and fills the month combo with
' the distinct months that have invoices for that year and numbering. Both methods share
' objConnection, opening it when needed and closing it at the end of the normal path, and both end
' at an error_ label that reports and logs only when Err.Number is set.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    'Dichiarazione delle variabili globali
    ''' <summary>
    ''' The day written to the invoice header when it is reissued.
    ''' </summary>
    Dim GIORNO As Integer

    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Rewrites an existing invoice found by number and year, in this order: header, seller data,
    ''' customer data, line items, then the log entry. On any error the rest is skipped; the
    ''' statements run before the line items stay in the database, the line item changes are
    ''' rolled back.
    ''' </summary>
    Private Sub emettifattura()
        'Routine che emette la Nuova versione della fattura a causa di modifiche dei parametri
        On Error GoTo error_

        Dim objCommand As New MySqlCommand
        objConnection.Open()
        objCommand.Connection = objConnection

        Dim dati As Double
        Dim giornoOggi As Integer
        Dim mese As Integer
        Dim anno As Integer
        Dim dataoggi As Date
        dataoggi = Date.Now.Date
        giornoOggi = dataoggi.Day
        mese = dataoggi.Month
        anno = dataoggi.Year

        Dim NumFat As Integer
        Dim Mysql As String
        Dim comando As MySqlCommand
        Dim leggi As MySqlDataReader
        Dim leggiconta As MySqlDataReader

        Dim comando1 As MySqlCommand
        Dim leggifattura As MySqlDataAdapter
        Dim trans As MySqlTransaction = Nothing
        Mysql = "SELECT ID FROM Fatture WHERE Numero=@numero AND Anno=@anno"
        comando = New MySqlCommand(Mysql, objConnection)
        comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        leggi = comando.ExecuteReader
        leggi.Read()
        ' If no invoice matches the number and year, Read finds no row, so reading the item raises
        ' an error and control jumps to error_ before anything is written.
        NumFat = leggi.Item(0)
        leggi.Close()

        ' NumFat is an Integer read from the database, so it is joined into the WHERE clause as
        ' text while all form values go in as parameters.
        Mysql = "UPDATE Fatture SET Numero=@numero,Giorno=@giorno,Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=" & NumFat & ""
        comando = New MySqlCommand(Mysql, objConnection)
        comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando.Parameters.AddWithValue("@giorno", GIORNO)
        comando.Parameters.AddWithValue("@mese", ComboBox9.Text)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        comando.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        comando.Parameters.AddWithValue("@st", TextBox15.Text)
        comando.Parameters.AddWithValue("@sin", TextBox16.Text)
        comando.Parameters.AddWithValue("@sim", TextBox17.Text)
        ' ExecuteScalar is used here only to run the statement; the returned value is never read
        ' afterwards.
        leggifattura = comando.ExecuteScalar

        'seleziono i miei dati
        Mysql = "SELECT * FROM DatiFatture"
        comando = New MySqlCommand(Mysql, objConnection)
        leggi = comando.ExecuteReader
        leggi.Read()
        ' Only the first row of DatiFatture is read; column 0 is skipped and columns 1 to 10 are
        ' copied in order into the seller fields below.
        Dim dati1 As String = leggi.Item(1).ToString
        Dim dati12 As String = leggi.Item(2).ToString
        Dim dati3 As String = leggi.Item(3).ToString
        Dim dati4 As String = leggi.Item(4).ToString
        Dim dati5 As String = leggi.Item(5).ToString
        Dim dati6 As String = leggi.Item(6).ToString
        Dim dati7 As String = leggi.Item(7).ToString
        Dim dati8 As String = leggi.Item(8).ToString
        Dim dati9 As String = leggi.Item(9).ToString
        Dim dati10 As String = leggi.Item(10).ToString
        leggi.Close()

        'aggiorno i dati
        Mysql = "UPDATE IntestazioneFattura SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=" & NumFat & ""
        comando = New MySqlCommand(Mysql, objConnection)
        comando.Parameters.AddWithValue("@nome", dati1)
        comando.Parameters.AddWithValue("@via", dati12)
        comando.Parameters.AddWithValue("@n", dati3)
        comando.Parameters.AddWithValue("@cap", dati4)
        comando.Parameters.AddWithValue("@citta", dati5)
        comando.Parameters.AddWithValue("@stato", dati6)
        comando.Parameters.AddWithValue("@piva", dati7)
        comando.Parameters.AddWithValue("@cf", dati8)
        comando.Parameters.AddWithValue("@reg", dati9)
        comando.Parameters.AddWithValue("@logo", dati10)
        leggifattura = comando.ExecuteScalar

        'Inserisco Dati Fatturazione
        Mysql = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        comando = New MySqlCommand(Mysql, objConnection)
        leggiconta = comando.ExecuteReader
        leggiconta.Read()
        Dim conta As Integer = leggiconta.Item(0)
        leggiconta.Close()
        ' Only a count of exactly 1 takes the stored record; 0 or any other count falls to the
        ' Else branch and its warning.
        If conta = 1 Then
            Mysql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            comando = New MySqlCommand(Mysql, objConnection)
            leggi = comando.ExecuteReader
            leggi.Read()
            ' The same variables are reused with a different column map: columns 1–5 go to Nome,
            ' Via, N, CAP and Città, 6 and 7 to Piva and CF, 11 to Stato and 31 to Prov; dati9
            ' keeps the seller value and is not sent.
            dati1 = leggi.Item(1).ToString
            dati12 = leggi.Item(2).ToString
            dati3 = leggi.Item(3).ToString
            dati4 = leggi.Item(4).ToString
            dati5 = leggi.Item(5).ToString
            dati7 = leggi.Item(6).ToString
            dati8 = leggi.Item(7).ToString
            dati10 = leggi.Item(31).ToString
            dati6 = leggi.Item(11).ToString
            leggi.Close()

            'Rev1.02 inserita La Nuove Intestazione
            Dim Intes As String = ""
            ' Intestazione is stored as R when RadioButton1 is checked and as CN in every other
            ' case.
            If RadioButton1.Checked Then
                Intes = "R"
            Else
                Intes = "CN"
            End If

            Mysql = "UPDATE ClienteFattura SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intes  WHERE Fattura=" & NumFat & ""
            comando = New MySqlCommand(Mysql, objConnection)
            comando.Parameters.AddWithValue("@nome", dati1)
            comando.Parameters.AddWithValue("@via", dati12)
            comando.Parameters.AddWithValue("@n", dati3)
            comando.Parameters.AddWithValue("@cap", dati4)
            comando.Parameters.AddWithValue("@citta", dati5)
            comando.Parameters.AddWithValue("@piva", dati7)
            comando.Parameters.AddWithValue("@cf", dati8)
            comando.Parameters.AddWithValue("@stato", dati6)
            comando.Parameters.AddWithValue("@prov", dati10)
            comando.Parameters.AddWithValue("@intes", Intes)
            leggifattura = comando.ExecuteScalar
        Else
            ' The customer tables are then filled from the text boxes shown on the form instead of
            ' from Anagrafica.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La fattura sarà emessa con i dati visualizzati.", vbExclamation)

            Dim Intes As String = ""
            If RadioButton1.Checked Then
                Intes = "R"
            Else
                Intes = "CN"
            End If
            Mysql = "UPDATE ClienteFattura SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intes WHERE Fattura=" & NumFat & ""
            comando = New MySqlCommand(Mysql, objConnection)
            comando.Parameters.AddWithValue("@nome", ComboBox1.Text)
            comando.Parameters.AddWithValue("@via", TextBox8.Text)
            comando.Parameters.AddWithValue("@n", TextBox3.Text)
            comando.Parameters.AddWithValue("@cap", TextBox4.Text)
            comando.Parameters.AddWithValue("@citta", TextBox5.Text)
            comando.Parameters.AddWithValue("@piva", TextBox7.Text)
            comando.Parameters.AddWithValue("@cf", TextBox9.Text)
            comando.Parameters.AddWithValue("@stato", TextBox18.Text)
            comando.Parameters.AddWithValue("@prov", TextBox22.Text)
            comando.Parameters.AddWithValue("@intes", Intes)
            leggifattura = comando.ExecuteScalar
        End If

        ' All line items are deleted, then reinserted from the grid, so the grid becomes the only
        ' source of lines. If an insert fails, the delete and the inserts already run are rolled back.
        trans = objConnection.BeginTransaction()
        Mysql = "DELETE FROM ContenutoFattura WHERE Fattura=" & NumFat & ""
        comando = New MySqlCommand(Mysql, objConnection)
        comando.Transaction = trans
        leggifattura = comando.ExecuteScalar

        ' Each grid row becomes one ContenutoFattura row: cell 3 is the description, 0 the unit, 1
        ' the quantity, 4 the unit price, 6 the VAT label and 7 the discount.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            Dim j As String = DataGridView1.Rows(i).Cells(3).Value
            Dim k As String = DataGridView1.Rows(i).Cells(0).Value
            Dim z As String = DataGridView1.Rows(i).Cells(1).Value
            Dim s As String = DataGridView1.Rows(i).Cells(2).Value
            Dim x As String = DataGridView1.Rows(i).Cells(4).Value
            Dim t As String = DataGridView1.Rows(i).Cells(6).Value
            Dim d As String = DataGridView1.Rows(i).Cells(7).Value

            ' The label is turned into a fraction, e.g. "20" gives 0.2. A label other than these
            ' four leaves dati as it was, so it carries the previous row's rate, or 0 on the first
            ' row because a Double starts at 0.
            If t = "4" Then
                dati = 0.04
            End If
            If t = "10" Then
                dati = 0.1
            End If
            If t = "20" Then
                dati = 0.2
            End If
            If t = "Esente" Then
                dati = 0.0
            End If

            ' The invoice ID is joined into the statement; the cell values go in as parameters
            ' inside the same transaction as the delete.
            Mysql = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & NumFat & ",@descrizione,@un,@quantita,@prezzouni,@aliquotaiva,@sconto)"
            comando = New MySqlCommand(Mysql, objConnection)
            comando.Transaction = trans
            comando.Parameters.AddWithValue("@descrizione", j)
            comando.Parameters.AddWithValue("@un", k)
            comando.Parameters.AddWithValue("@quantita", z)
            comando.Parameters.AddWithValue("@prezzouni", x)
            ' The rate is passed as a Double, so the current culture does not change how it is
            ' sent.
            comando.Parameters.AddWithValue("@aliquotaiva", dati)
            comando.Parameters.AddWithValue("@sconto", d)
            leggifattura = comando.ExecuteScalar
        Next
        trans.Commit()
        ' Clearing trans after the commit matters: the code falls through to error_ on success,
        ' and a non-Nothing trans there would be rolled back.
        trans = Nothing

        ' The connection opened at the start is normally still open here; it is reopened only if
        ' it was closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Querystring As String
        Dim objCommand1 As MySqlCommand
        Dim objRead1 As MySqlDataAdapter
        Dim Labeloutput As String

        'Registro Operazione
        Labeloutput = Principale.TextBox6.Text

        Querystring = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
        objCommand1 = New MySqlCommand(Querystring, objConnection)
        objCommand1.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
        ' Ora joins the date text with hour, minute and second without zero padding, so at 9:05:03
        ' it ends in " 9:5:3".
        objCommand1.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text names the invoice by the number in ComboBox7 and the year in ComboBox1.
        objCommand1.Parameters.AddWithValue("@testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        objCommand1.Parameters.AddWithValue("@utente", Labeloutput)
        objRead1 = objCommand1.ExecuteScalar

        ' Once the connection is closed here, the checks that follow find it closed and skip the
        ' close.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' error_ is reached both by a jump on error and by falling through after success; on success trans
' is Nothing and Err.Number is 0, so only the close check has any effect.
error_:
        ' A rollback happens only if the error struck between BeginTransaction and the commit,
        ' undoing the delete and any inserts already run.
        If Not trans Is Nothing Then
            trans.Rollback()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' On error the user sees the error number and the form name, and one line is appended to
        ' Error.log in the application's startup folder; AppendAllText creates the file if it is
        ' not there.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'richiamo la routine che mi crea il file log
            Dim filePath As String = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If


    End Sub


    ''' <summary>
    ''' Digits, backspace (code 8) and comma (code 44) are let through; any other key is marked
    ''' handled so it never reaches the box, which keeps amounts in the comma decimal form of 0,00.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        'Blocco l'inserimento
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clicking clears only the 0,00 placeholder so the user can type straight away; any other
    ''' value is left as is.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        'Blocco l'inserimento
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        'Blocco l'inserimento
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Selezionare is the placeholder; choosing a real year refills the months, empties and locks
    ''' the invoice number combo and calls cancellafattura, so no invoice from the previous year
    ''' stays selected.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Not ComboBox1.Text = "Selezionare" Then
            ComboBox9.Enabled = True
            ' ComboBox9 is enabled before riempimesi runs, which disables it again if the year has
            ' no invoices.
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()

        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have invoices for the year in ComboBox1 and
    ''' the numbering in ComboBox11, or shows Nessuna fattura and disables it when there are none.
    ''' </summary>
    Private Sub riempimesi()

        'Routine riempimento combo box selezione mesi, per cliente e anno selezionato
        On Error GoTo error_

        Dim Mese As Integer
        Dim Mysql As String
        Dim comando As MySqlCommand
        Dim leggi As MySqlDataReader
        Dim objCommand As New MySqlCommand

        ' Opening only when closed lets the routine run while the connection is already open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ' The months are counted first so the reading loop below knows exactly how many rows to
        ' read; both queries use the same year and numbering filters.
        Mysql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=@anno AND Numerazione =@numerazione) AS mesi"
        comando = New MySqlCommand(Mysql, objConnection)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        comando.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
        leggi = comando.ExecuteReader
        leggi.Read()
        Mese = leggi.Item(0)
        leggi.Close()

        ' The list is cleared before either branch, so months from an earlier year never remain.
        ComboBox9.Items.Clear()
        If Not Mese = 0 Then
            'seleziono i mesi su cui ci sono state attività per il cliente selezionato nell'anno selezionato
            Mysql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=@anno AND Numerazione =@numerazione) AS mesi"
            comando = New MySqlCommand(Mysql, objConnection)
            comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
            comando.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
            leggi = comando.ExecuteReader
            ' The loop reads exactly Mese rows: if invoices exist in two distinct months, the
            ' count is 2 and both Mese values are added.
            For i As Integer = 0 To Mese - 1
                leggi.Read()
                ComboBox9.Items.Add(leggi.Item(0))
            Next
            leggi.Close()

            ' Selezionare is shown as placeholder text until the user picks a month.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' As in emettifattura, this label is also reached on success, where Err.Number is 0 and nothing is
' reported.
error_:

        ' On error the same message and Error.log entry are produced as in emettifattura.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'richiamo la routine che mi crea il file log
            Dim filePath As String = Application.StartupPath & "\" & "Error.log"
            File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub


End Class
