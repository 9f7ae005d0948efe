' Saves the edits to an existing DDT record and keeps the form's year and month pickers in step.
' emettifattura finds the DDT row by the number in ComboBox7 and the year in ComboBox1, updates
' its header, copies company data from DatiDDT into IntestazioneDDT and customer data into
' ClienteDDT, replaces the ContenutoDDT rows with the grid rows inside a transaction, and logs the
' change in Operazioni. The three amount boxes accept only digits, comma and backspace, and a
' click clears their "0,00" placeholder. Choosing a year refills the month list through
' riempimesi. Both methods share the form-level objConnection and close it when they finish.
Option Strict Off
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Written to the Giorno column of the DDT row by emettifattura, taken as it stands.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Month picker: riempimesi fills it with the distinct months of the selected year, and
    ''' emettifattura writes its text to the DDT Mese column.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Each step below runs on the same open objConnection. Any runtime error jumps to Err_Form,
    ''' which rolls back the transaction if one is active, closes the connection, shows a message
    ''' and appends to Error.log. A normal run also falls through to Err_Form, but there Err.Number
    ''' is 0 and nothing happens.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo Err_Form
        Dim objCommand As New MySqlCommand
        Dim objCommand1 As MySqlCommand
        Dim objCommand2 As MySqlCommand
        Dim objCommand3 As MySqlCommand
        Dim objCommand4 As MySqlCommand
        Dim objCommand5 As MySqlCommand
        Dim insert As MySqlCommand
        Dim tr As MySqlTransaction
        Dim sqlstring As String
        objConnection.Open()
        objCommand.Connection = objConnection
        Dim dat As Date = DateTime.Now.Date
        Dim giornoOggi As Integer = dat.Day
        Dim mese As Integer = dat.Month
        Dim anno As Integer = dat.Year
        sqlstring = "SELECT ID FROM DDT WHERE Numero=@numero AND Anno=@anno"
        objCommand5 = New MySqlCommand(sqlstring, objConnection)
        objCommand5.Parameters.AddWithValue("@numero", ComboBox7.Text)
        objCommand5.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim objReader5 As MySqlDataReader
        objReader5 = objCommand5.ExecuteReader()
        objReader5.Read()
        ' If no DDT row matches the number and year, Read returns False and Item(0) raises an
        ' error, so control reaches Err_Form before anything is written. Every later update and
        ' insert is keyed by this ID through the Fattura or ID column.
        Dim idfattura As Integer = objReader5.Item(0)
        objReader5.Close()

        sqlstring = "UPDATE DDT SET Numero=@numero,Giorno=@giorno,Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=@id"
        insert = New MySqlCommand(sqlstring, objConnection)
        insert.Parameters.AddWithValue("@numero", ComboBox7.Text)
        insert.Parameters.AddWithValue("@giorno", GIORNO)
        insert.Parameters.AddWithValue("@mese", ComboBox9.Text)
        insert.Parameters.AddWithValue("@anno", ComboBox1.Text)
        insert.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        insert.Parameters.AddWithValue("@st", TextBox15.Text)
        insert.Parameters.AddWithValue("@sin", TextBox16.Text)
        insert.Parameters.AddWithValue("@sim", TextBox17.Text)
        insert.Parameters.AddWithValue("@id", idfattura)
        ' This runs before the transaction begins, so a rollback of the line inserts does not undo
        ' this header update.
        Dim objadpter As MySqlDataAdapter = insert.ExecuteScalar()
        ' Only the first row of DatiDDT is read, and columns are taken by position 1 to 10,
        ' skipping column 0. Reordering that table's columns would shift which value lands in
        ' which IntestazioneDDT field.
        sqlstring = "SELECT * FROM DatiDDT"
        objCommand1 = New MySqlCommand(sqlstring, objConnection)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        Dim DnomeAz As String = objReader1.Item(1).ToString()
        Dim DviaAz As String = objReader1.Item(2).ToString()
        Dim DnumeroAz As String = objReader1.Item(3).ToString()
        Dim DCAPAz As String = objReader1.Item(4).ToString()
        Dim DcittàAz As String = objReader1.Item(5).ToString()
        Dim DstatoAz As String = objReader1.Item(6).ToString()
        Dim DpivaAz As String = objReader1.Item(7).ToString()
        Dim DCFAz As String = objReader1.Item(8).ToString()
        Dim DRegAz As String = objReader1.Item(9).ToString()
        Dim DlogoAz As String = objReader1.Item(10).ToString()
        objReader1.Close()
        sqlstring = "UPDATE IntestazioneDDT SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=@fattura"
        objCommand2 = New MySqlCommand(sqlstring, objConnection)
        objCommand2.Parameters.AddWithValue("@nome", DnomeAz)
        objCommand2.Parameters.AddWithValue("@via", DviaAz)
        objCommand2.Parameters.AddWithValue("@n", DnumeroAz)
        objCommand2.Parameters.AddWithValue("@cap", DCAPAz)
        objCommand2.Parameters.AddWithValue("@citta", DcittàAz)
        objCommand2.Parameters.AddWithValue("@stato", DstatoAz)
        objCommand2.Parameters.AddWithValue("@piva", DpivaAz)
        objCommand2.Parameters.AddWithValue("@cf", DCFAz)
        objCommand2.Parameters.AddWithValue("@reg", DRegAz)
        objCommand2.Parameters.AddWithValue("@logo", DlogoAz)
        objCommand2.Parameters.AddWithValue("@fattura", idfattura)
        Dim objadapter2 As MySqlDataAdapter = objCommand2.ExecuteScalar()
        ' The customer ID comes from CLIENTE at ComboBox8's selected index and is concatenated
        ' into the SQL. The count decides the branch: exactly 1 copies the stored record, while 0
        ' or more than 1 falls back to the values shown on the form.
        sqlstring = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New MySqlCommand(sqlstring, objConnection)
        Dim objReadere As MySqlDataReader
        objReadere = objCommand.ExecuteReader
        objReadere.Read()
        Dim countCliente As Integer = objReadere.Item(0)
        objReadere.Close()
        If countCliente = 1 Then
            sqlstring = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objCommand1 = New MySqlCommand(sqlstring, objConnection)
            objReader1 = objCommand1.ExecuteReader
            objReader1.Read()
            Dim Dnome As String = objReader1.Item(1).ToString()
            Dim Dvia As String = objReader1.Item(2).ToString()
            Dim Dnumero As String = objReader1.Item(3).ToString()
            Dim DCAP As String = objReader1.Item(4).ToString()
            Dim Dcittà As String = objReader1.Item(5).ToString()
            Dim Dpiva As String = objReader1.Item(6).ToString()
            Dim DCF As String = objReader1.Item(7).ToString()
            ' Fields are read by position, so the province comes from column 31 and the country
            ' from column 11 of Fornitori. A change in that table's column order changes what is
            ' stored in ClienteDDT.
            Dim dProvincia = objReader1.Item(31).ToString()
            Dim Dstato As String = objReader1.Item(11).ToString()
            objReader1.Close()
            Dim Intestazione = ""
            ' The header type is "R" when RadioButton1 is checked and "CN" otherwise. The fallback
            ' branch below applies the same rule.
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else
                Intestazione = "CN"
            End If
            sqlstring = "UPDATE ClienteDDT SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione  WHERE Fattura=@fattura"
            objCommand3 = New MySqlCommand(sqlstring, objConnection)
            objCommand3.Parameters.AddWithValue("@nome", Dnome)
            objCommand3.Parameters.AddWithValue("@via", Dvia)
            objCommand3.Parameters.AddWithValue("@n", Dnumero)
            objCommand3.Parameters.AddWithValue("@cap", DCAP)
            objCommand3.Parameters.AddWithValue("@citta", Dcittà)
            objCommand3.Parameters.AddWithValue("@piva", Dpiva)
            objCommand3.Parameters.AddWithValue("@cf", DCF)
            objCommand3.Parameters.AddWithValue("@stato", Dstato)
            objCommand3.Parameters.AddWithValue("@prov", dProvincia)
            objCommand3.Parameters.AddWithValue("@intestazione", Intestazione)
            objCommand3.Parameters.AddWithValue("@fattura", idfattura)
            Dim objadapter3 As MySqlDataAdapter = objCommand3.ExecuteScalar()
        Else
            ' The user is warned, and then the ClienteDDT row is filled from the form's text boxes
            ' rather than from the database.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            Dim Intestazione = ""
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else
                Intestazione = "CN"
            End If
            sqlstring = "UPDATE ClienteDDT SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione WHERE Fattura=@fattura"
            objCommand4 = New MySqlCommand(sqlstring, objConnection)
            objCommand4.Parameters.AddWithValue("@nome", ComboBox1.Text)
            objCommand4.Parameters.AddWithValue("@via", TextBox8.Text)
            objCommand4.Parameters.AddWithValue("@n", TextBox3.Text)
            objCommand4.Parameters.AddWithValue("@cap", TextBox4.Text)
            objCommand4.Parameters.AddWithValue("@citta", TextBox5.Text)
            objCommand4.Parameters.AddWithValue("@piva", TextBox7.Text)
            objCommand4.Parameters.AddWithValue("@cf", TextBox9.Text)
            objCommand4.Parameters.AddWithValue("@stato", TextBox18.Text)
            objCommand4.Parameters.AddWithValue("@prov", TextBox22.Text)
            objCommand4.Parameters.AddWithValue("@intestazione", Intestazione)
            objCommand4.Parameters.AddWithValue("@fattura", idfattura)
            Dim objadapter4 As MySqlDataAdapter = objCommand4.ExecuteScalar()
        End If
        ' All lines are deleted and then re-inserted one by one inside a transaction. If an insert
        ' fails, the transaction is rolled back and the note keeps its previous rows.
        tr = objConnection.BeginTransaction()
        ' idfattura is an Integer, so only digits are concatenated into this DELETE. It runs under
        ' tr, so the old rows come back if a later insert fails.
        sqlstring = "DELETE FROM ContenutoDDT WHERE Fattura=" & idfattura & ""
        insert = New MySqlCommand(sqlstring, objConnection, tr)
        Dim objAdpterp As MySqlDataAdapter = insert.ExecuteScalar()
        Dim i As Integer
        ' Kg is declared outside the loop and reset to 0 for each row. A row whose Sconto matches
        ' none of the four values gets 0.
        Dim Kg As Double

        ' Cells are read by index: 3 is the description, 0 the unit, 1 the price, 2 the quantity,
        ' 4 the VAT rate, 6 the Sconto code and 7 NsCau.
        For i = 0 To Me.DataGridView1.RowCount - 1
            Kg = 0
            Dim Descrizione As String = DataGridView1.Rows(i).Cells(3).Value
            Dim Un As String = DataGridView1.Rows(i).Cells(0).Value
            Dim Prezzo As String = DataGridView1.Rows(i).Cells(1).Value
            Dim Quantita As String = DataGridView1.Rows(i).Cells(2).Value
            Dim AliquotaIva As String = DataGridView1.Rows(i).Cells(4).Value
            Dim Sconto As String = DataGridView1.Rows(i).Cells(6).Value
            Dim NsCau As String = DataGridView1.Rows(i).Cells(7).Value
            ' Worked example: a row whose Sconto cell reads "20" gets Kg = 0.2, and "Esente" gets
            ' 0. The comparison is an exact string match, so "20,0" matches none of the four
            ' values.
            If Sconto = "4" Then
                Kg = 0.04
            End If
            If Sconto = "10" Then
                Kg = 0.1
            End If
            If Sconto = "20" Then
                Kg = 0.2
            End If
            If Sconto = "Esente" Then
                Kg = 0
            End If
            sqlstring = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (@fattura,@descrizione,@un,@quantita,@prezzouni,@aliquotaiva,@sconto)"
            objCommand2 = New MySqlCommand(sqlstring, objConnection, tr)
            objCommand2.Parameters.AddWithValue("@fattura", idfattura)
            objCommand2.Parameters.AddWithValue("@descrizione", Descrizione)
            objCommand2.Parameters.AddWithValue("@un", Un)
            ' Each parameter receives the variable shown here: Prezzo goes into Quantità,
            ' AliquotaIva into PrezzoUni, Kg into AliquotaIVA and NsCau into Sconto. Changing a
            ' cell index or this mapping changes which column gets each value.
            objCommand2.Parameters.AddWithValue("@quantita", Prezzo)
            objCommand2.Parameters.AddWithValue("@prezzouni", AliquotaIva)
            objCommand2.Parameters.AddWithValue("@aliquotaiva", Kg)
            objCommand2.Parameters.AddWithValue("@sconto", NsCau)
            objadapter2 = objCommand2.ExecuteScalar()
        Next i
        tr.Commit()
        ' Clearing tr after Commit means that an error while writing the log below skips Rollback
        ' in Err_Form, because the transaction is already committed.
        tr = Nothing
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Op As String = Principale.TextBox6.Text

        sqlstring = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) " & _
                    "VALUES (@data,@ora,@testo,@utente);"
        Dim ocmd As New MySqlCommand(sqlstring, objConnection)
        ocmd.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
        ' The time is not zero-padded. Worked example: at 9:05:03 the value is the "D" date from
        ' DataMySql followed by " 9:5:3".
        ocmd.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text uses the note number from ComboBox7 and the year from ComboBox1, the same
        ' pair used to find idfattura.
        ocmd.Parameters.AddWithValue("@testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        ocmd.Parameters.AddWithValue("@utente", Op)
        Dim oadt As MySqlDataAdapter = ocmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_Form:
        If Err.Number Then
            ' tr is Nothing unless an error struck between BeginTransaction and Commit, so
            ' Rollback is called only on a transaction that is still open.
            If Not tr Is Nothing Then tr.Rollback()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            ' Each entry is one line of the form day/month/year Ora:hour:minute followed by the
            ' error number, Erl and description, appended to Error.log in the startup folder. Erl
            ' gives 0 unless statements carry numeric line labels.
            System.IO.File.AppendAllText(Path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Backspace (code 8) and comma (code 44) are let through with the digits. Any other key is
        ' marked handled, so it never reaches the box. Worked example: "a" is dropped, while "5"
        ' and "," are kept.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' The clicked amount box loses its placeholder, only when it reads exactly "0,00".
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' When a real year is chosen, the month list is rebuilt first. Then the number picker is
    ''' disabled and emptied, so no number from the previous year stays selected, and
    ''' cancellafattura is called.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ' riempimesi may disable ComboBox9 again if the year has no DDT rows.
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Two queries run in turn: the first counts the distinct months of the chosen year, and the
    ''' second reads exactly that many rows into ComboBox9. The list is cleared in both cases, so an
    ''' empty year leaves no stale months.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Err_Form
        Dim objCommand1 As New MySqlCommand
        Dim objCommand2 As MySqlCommand
        Dim objReader2 As MySqlDataReader
        Dim count As Integer
        Dim sqlstring As String

        ' Opens only if closed. An error jumps past the close below, and the handler then closes
        ' the connection.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        objCommand1.Connection = objConnection
        sqlstring = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@anno) AS t"
        objCommand2 = New MySqlCommand(sqlstring, objConnection)
        objCommand2.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        count = objReader2.Item(0)
        objReader2.Close()
        Dim i As Integer
        ComboBox9.Items.Clear()
        ' Any non-zero count is True. Worked example: a year with DDT rows only in months 3 and 5
        ' gives count 2, so the loop reads two rows and the list holds 3 and 5.
        If count Then
            sqlstring = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@anno) AS t"
            objCommand2 = New MySqlCommand(sqlstring, objConnection)
            objCommand2.Parameters.AddWithValue("@anno", ComboBox1.Text)
            objReader2 = objCommand2.ExecuteReader()
            For i = 0 To count - 1
                objReader2.Read()
                ComboBox9.Items.Add(objReader2.Item(0))
            Next
            objReader2.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With no rows for the year, the picker shows "Nessun DDT" and stays disabled, so no
            ' month can be chosen.
            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_Form:
        ' As in emettifattura, a normal run also arrives here with Err.Number 0 and does nothing.
        ' After an error, the connection is closed and the error is shown and logged.
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(Path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
