' Lets the user save edits to an existing quote, which is found by its number and year. It also
' fills the month list used to pick quotes. emettifattura runs on the shared objConnection and
' first looks up the quote's ID. Every later write is keyed by that ID: the quote row, its issuer
' heading, its customer block, its item lines, the warranty text in Table01 and an entry in
' Operazioni. Choosing a year in ComboBox1 calls riempimesi, which rebuilds ComboBox9 with the
' months that have quotes. Numeric text boxes block every key except digits, backspace and comma.
' Errors jump to an Err_ handler that shows a message and appends to Error.log.
Imports System.IO

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day value written to Preventivi.Giorno. It changes only when TextBox1 is non-empty;
    ''' otherwise the value from an earlier call, or 0 at first, is saved.
    ''' </summary>
    Dim GIORNO As Integer

    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Month list rebuilt by riempimesi. Its text becomes Preventivi.Mese when the quote is saved.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Warranty text saved to Table01.CampoA6 against the quote ID.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox15, TextBox16 and TextBox17 hold the ST, SIN and SIM values of the quote. Their key
    ''' filters allow only digits, backspace and comma.
    ''' </summary>
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox





    Private Sub emettifattura()
        On Error GoTo Err_


        Dim utente2021 As String = ""


        Dim r11 As String
        '-----------Scarica Garanzia in DB------------
        Dim count9b As Integer
        Dim mmds12b As MySql.Data.MySqlClient.MySqlDataAdapter
        '---------------------Destinazione-------------------
        Dim totgiornid99 As Integer
        '*****************************STAMPA
        Dim rs As MySql.Data.MySqlClient.MySqlCommand
        Dim t3 As String
        '---Controllo Cliente---
        Dim rs12 As MySql.Data.MySqlClient.MySqlCommand
        Dim r3 As String
        '-----------------------------Scarico IN
        Dim r7 As String
        Dim mmds7 As MySql.Data.MySqlClient.MySqlDataAdapter
        '---Eliminazione Contenuto Fattura
        Dim r12 As String
        Dim mmds9 As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim stocquan As Double
        Dim mmds12 As MySql.Data.MySqlClient.MySqlDataAdapter


        Dim descrize1 As String = ""
        Dim descrize2 As String = ""
        Dim descrize21 As String = ""
        Dim descrize22 As String = ""
        Dim descrize23 As String = ""
        Dim descrize24 As String = ""
        Dim descrize241 As String = ""
        Dim descrize25 As String = ""
        Dim descrize9 As String = ""





        Dim anna99 As String = ""

        Dim datedest As String = ""
        Dim IVAst As String = ""

        Dim telef As String
        Dim rs5 As MySql.Data.MySqlClient.MySqlCommand
        Dim d3 As String
        Dim f1 As String

        Dim str As String
        Dim str2 As String


        'Comando per Scarico
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand
        ' The connection is opened only when closed. All commands below run on objConnection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection


        '*****Prelevo Inserito. Data
        'Prelevamento Data e ora

        Dim data As Date = Date.Now.Date
        Dim giornoOggi As Integer = data.Day
        Dim mese As Integer = data.Month
        Dim anno As Integer = data.Year


        '*************Preservo ID Fatt.

        'Prelevamento Dati

        d3 = "SELECT ID FROM Preventivi WHERE Numero=@numero AND Anno=@anno"
        ' Finds the row ID of the quote shown in ComboBox7 (number) and ComboBox1 (year). ID11
        ' keys every write that follows, so this lookup must come first.
        Dim rs12A As New MySql.Data.MySqlClient.MySqlCommand(d3, objConnection)
        rs12A.Parameters.AddWithValue("@numero", ComboBox7.Text)
        rs12A.Parameters.AddWithValue("@anno", ComboBox1.Text)

        Dim report12A As MySql.Data.MySqlClient.MySqlDataReader = rs12A.ExecuteReader
        report12A.Read()

        ' If no quote matches, Read finds no row and reading column 0 raises an error, so control
        ' goes to Err_ before anything is written.
        Dim ID11 As Integer = report12A(0)
        report12A.Close()


        '------Nel caso cambiao cliente rimetto al posto giusto la data di scadenza-----

        If TextBox1.Text = "" Then
        Else
            ' CInt raises an error on non-numeric text, which sends control to Err_ before the
            ' UPDATE runs.
            GIORNO = CInt(TextBox1.Text)
        End If


        ' Number and year are written back with the same values used to find the row. Month, day,
        ' payment and the three amounts come from the form.
        Dim st As String = "UPDATE Preventivi SET Numero=@numero,Giorno=@giorno,Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=@id"
        Dim rs3A As New MySql.Data.MySqlClient.MySqlCommand(st, objConnection)
        rs3A.Parameters.AddWithValue("@numero", ComboBox7.Text)
        rs3A.Parameters.AddWithValue("@giorno", GIORNO)
        rs3A.Parameters.AddWithValue("@mese", ComboBox9.Text)
        rs3A.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs3A.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        rs3A.Parameters.AddWithValue("@st", TextBox15.Text)
        rs3A.Parameters.AddWithValue("@sin", TextBox16.Text)
        rs3A.Parameters.AddWithValue("@sim", TextBox17.Text)
        rs3A.Parameters.AddWithValue("@id", ID11)

        Dim mmds12A As MySql.Data.MySqlClient.MySqlDataAdapter = rs3A.ExecuteScalar

        'Controllo se ci sono Preventivo da Prelevare

        d3 = "SELECT count(*) FROM DatiPreventivi"
        ' The row count decides below whether the issuer heading is refreshed.
        Dim rs7 As New MySql.Data.MySqlClient.MySqlCommand(d3, objConnection)

        Dim report12D As MySql.Data.MySqlClient.MySqlDataReader = rs7.ExecuteReader
        report12D.Read()

        Dim contapren As Object = CObj(report12D(0))



        report12D.Close()

        ' The issuer data is copied only when DatiPreventivi holds exactly one row. With zero or
        ' several rows the stored heading is left as it is.
        If contapren = 1 Then

            'Prelevamento Dati
            d3 = "SELECT * FROM DatiPreventivi"
            Dim rs12E As New MySql.Data.MySqlClient.MySqlCommand(d3, objConnection)

            Dim report12E As MySql.Data.MySqlClient.MySqlDataReader = rs12E.ExecuteReader
            report12E.Read()

            ' Column 0 is skipped. Columns 1 to 10 go in order to Nome, Via, N, CAP, Citta, Stato,
            ' Piva, CF, Reg and Logo.
            descrize1 = report12E(1).ToString
            descrize2 = report12E(2).ToString

            descrize21 = report12E(3).ToString


            descrize22 = report12E(4).ToString
            descrize23 = report12E(5).ToString
            descrize24 = report12E(6).ToString


            descrize25 = report12E(7).ToString
            anna99 = report12E(8).ToString


            descrize9 = report12E(9).ToString

            descrize241 = report12E(10).ToString


            report12E.Close()

            ' This is an UPDATE only, so if no heading row exists for this quote ID nothing is
            ' written and no row is created.
            str = "UPDATE IntestazionePreventivi SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=@fattura"
            Dim rs12B As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs12B.Parameters.AddWithValue("@nome", descrize1)
            rs12B.Parameters.AddWithValue("@via", descrize2)
            rs12B.Parameters.AddWithValue("@n", descrize21)
            rs12B.Parameters.AddWithValue("@cap", descrize22)
            rs12B.Parameters.AddWithValue("@citta", descrize23)
            rs12B.Parameters.AddWithValue("@stato", descrize24)
            rs12B.Parameters.AddWithValue("@piva", descrize25)
            rs12B.Parameters.AddWithValue("@cf", anna99)
            rs12B.Parameters.AddWithValue("@reg", descrize9)
            rs12B.Parameters.AddWithValue("@logo", descrize241)
            rs12B.Parameters.AddWithValue("@fattura", ID11)
            Dim mmds12Bax As MySql.Data.MySqlClient.MySqlDataAdapter = rs12B.ExecuteScalar
        End If


        'Prelevamento ID Cliente
        Dim countC1 As Integer
        str2 = "SELECT count(*) FROM Anagrafica WHERE ID=@id"
        ' Counts customers with the selected ID, so the positional read below runs only when
        ' exactly one record exists.
        Dim rs5B As New MySql.Data.MySqlClient.MySqlCommand(str2, objConnection)
        ' CLIENTE is indexed by ComboBox8.SelectedIndex. An index of -1, meaning nothing is
        ' selected, is out of range and raises an error.
        rs5B.Parameters.AddWithValue("@id", CLIENTE(ComboBox8.SelectedIndex))

        Dim report99 As MySql.Data.MySqlClient.MySqlDataReader = rs5B.ExecuteReader
        report99.Read()

        countC1 = CInt(report99(0))
        report99.Close()


        'Prelevamento Dati
        If countC1 = 1 And CheckBox4.Checked = True Then

            ' This branch needs both a unique customer record and CheckBox4 checked. Otherwise the
            ' visible text boxes are used, even when the customer exists.
            str2 = "SELECT * FROM Anagrafica WHERE ID=@id"
            Dim rs5A As New MySql.Data.MySqlClient.MySqlCommand(str2, objConnection)
            rs5A.Parameters.AddWithValue("@id", CLIENTE(ComboBox8.SelectedIndex))


            Dim report As MySql.Data.MySqlClient.MySqlDataReader = rs5A.ExecuteReader
            report.Read()
            ' Positional read. Column 2 goes to Cognome, column 7 to Città and column 31 to
            ' Provincia. The text-box branch below fills the same variables in the same roles.
            descrize1 = report(1).ToString
            IVAst = report(2).ToString
            descrize2 = report(3).ToString
            descrize21 = report(8).ToString
            descrize22 = report(9).ToString
            descrize23 = report(10).ToString
            descrize24 = report(7).ToString
            descrize25 = report(17).ToString
            anna99 = report(4).ToString
            telef = report(31).ToString
            descrize9 = report(11).ToString

            report.Close()


            Dim cert1 As Object
            cert1 = ""
            ' Intestazione is set to R when RadioButton1 is checked, otherwise CN. Both branches
            ' apply the same rule.
            If RadioButton1.Checked = True Then
                cert1 = "R"
            Else
                cert1 = "CN"
            End If

            ' As with the heading, this only updates an existing ClientePreventivo row for the
            ' quote and never inserts one.
            str = "UPDATE ClientePreventivo SET RagSociale=@ragsociale,Cognome=@cognome,Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Provincia=@provincia,Intestazione=@intestazione WHERE Fattura=@fattura"
            Dim rs12D As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs12D.Parameters.AddWithValue("@ragsociale", descrize1)
            rs12D.Parameters.AddWithValue("@cognome", IVAst)
            rs12D.Parameters.AddWithValue("@nome", descrize2)
            rs12D.Parameters.AddWithValue("@via", descrize21)
            rs12D.Parameters.AddWithValue("@n", descrize22)
            rs12D.Parameters.AddWithValue("@cap", descrize23)
            rs12D.Parameters.AddWithValue("@citta", descrize24)
            rs12D.Parameters.AddWithValue("@piva", descrize25)
            rs12D.Parameters.AddWithValue("@cf", anna99)
            rs12D.Parameters.AddWithValue("@stato", descrize9)
            rs12D.Parameters.AddWithValue("@provincia", telef)
            rs12D.Parameters.AddWithValue("@intestazione", cert1)
            rs12D.Parameters.AddWithValue("@fattura", ID11)
            Dim mmds12D As MySql.Data.MySqlClient.MySqlDataAdapter = rs12D.ExecuteScalar
        Else

            ' The warning is shown every time the text-box data is used, whether the customer
            ' record is missing or CheckBox4 is unchecked.
            MsgBox("Il preventivo sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            'Nel caso non ci sia ancora il cliente e lo voglio Aggiugere lo creo

            descrize1 = TextBox20.Text
            ' The text boxes map to the same roles as the record columns: TextBox20 to RagSociale,
            ' TextBox19 to Cognome, TextBox21 to Nome, then Via, N, CAP, Città, Piva, CF,
            ' Provincia and Stato.
            IVAst = TextBox19.Text
            descrize2 = TextBox21.Text
            descrize21 = TextBox4.Text
            descrize22 = TextBox5.Text
            descrize23 = TextBox7.Text
            descrize24 = TextBox3.Text
            descrize25 = TextBox8.Text
            anna99 = TextBox9.Text
            telef = TextBox22.Text
            descrize9 = TextBox18.Text
            Dim cert1 As Object
            cert1 = ""
            If RadioButton1.Checked = True Then
                cert1 = "R"
            Else
                cert1 = "CN"
            End If

            str = "UPDATE ClientePreventivo SET RagSociale=@ragsociale,Cognome=@cognome,Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Provincia=@provincia,Intestazione=@intestazione WHERE Fattura=@fattura"

            Dim rs12D As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs12D.Parameters.AddWithValue("@ragsociale", descrize1)
            rs12D.Parameters.AddWithValue("@cognome", IVAst)
            rs12D.Parameters.AddWithValue("@nome", descrize2)
            rs12D.Parameters.AddWithValue("@via", descrize21)
            rs12D.Parameters.AddWithValue("@n", descrize22)
            rs12D.Parameters.AddWithValue("@cap", descrize23)
            rs12D.Parameters.AddWithValue("@citta", descrize24)
            rs12D.Parameters.AddWithValue("@piva", descrize25)
            rs12D.Parameters.AddWithValue("@cf", anna99)
            rs12D.Parameters.AddWithValue("@stato", descrize9)
            rs12D.Parameters.AddWithValue("@provincia", telef)
            rs12D.Parameters.AddWithValue("@intestazione", cert1)
            rs12D.Parameters.AddWithValue("@fattura", ID11)
            Dim mmds12D As MySql.Data.MySqlClient.MySqlDataAdapter = rs12D.ExecuteScalar

        End If

        'Eliminazione Contenuto Fattura
        str = "DELETE FROM ContenutoPreventivo WHERE Fattura=@fattura"
        ' All item lines of the quote are removed first so that the loop below rebuilds them
        ' exactly from the grid. Without the delete, each save would add the lines again.
        Dim rs9 As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
        rs9.Parameters.AddWithValue("@fattura", ID11)

        Dim mmds7aa As MySql.Data.MySqlClient.MySqlDataAdapter = rs9.ExecuteScalar


        'Scarico IN
        For h = 0 To DataGridView1.RowCount - 1

            '---PREMERO SU NUOVO
            '*****
            Dim clch As String = DataGridView1.Rows(h).Cells(3).Value
            Dim clch3 As String = DataGridView1.Rows(h).Cells(0).Value

            ' A comma is swapped for a dot so MySQL reads the decimal. For example, 2,5 becomes
            ' 2.5. A cell whose Value is Nothing makes ToString raise an error, and the save stops
            ' at Err_ with the lines already deleted.
            Dim cler As String = DataGridView1.Rows(h).Cells(1).Value.ToString.Replace(",", ".")
            Dim clch2 As String = DataGridView1.Rows(h).Cells(2).Value

            ' The unit price (cell 4) gets the same comma-to-dot conversion. So do Prez3 (cell 9)
            ' and the discount (cell 7) below.
            Dim clch4 As String = DataGridView1.Rows(h).Cells(4).Value.ToString.Replace(",", ".")
            '-------------INSERIMENTO Precedente-Nuovo



            Dim clch8 As String = DataGridView1.Rows(h).Cells(9).Value.ToString.Replace(",", ".")

            Dim clch6 As String = DataGridView1.Rows(h).Cells(6).Value
            '*************************
            Dim clch7 As String = DataGridView1.Rows(h).Cells(7).Value.ToString.Replace(",", ".")
            ' Cell 2 is stored as CODICE, and cell 3 as the description.
            Dim clch11 As String = DataGridView1.Rows(h).Cells(2).Value


            ' Cell 6 holds the VAT rate as a percentage and is stored as a fraction. For example,
            ' 22 becomes 0.22.
            Dim statoquant As Double = CDbl(DataGridView1.Rows(h).Cells(6).Value / 100)
            'pric2
            Dim pric2 As String

            ' CStr follows the current culture, so 0.22 may come out as 0,22. The replace turns it
            ' back into 0.22 for the query.
            pric2 = CStr(statoquant)
            pric2 = pric2.Replace(",", ".")

            'Ricordo che il numero deve essere sempre consecutivo

            str = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@fattura,@descrizione,@un,@quantita,@prezzouni,@aliquotaiva,@sconto,@codice,@prez3)"
            ' One row per grid row, all linked to the quote through Fattura = ID11.
            Dim rs3 As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs3.Parameters.AddWithValue("@fattura", ID11)
            rs3.Parameters.AddWithValue("@descrizione", clch)
            rs3.Parameters.AddWithValue("@un", clch3)
            rs3.Parameters.AddWithValue("@quantita", cler)
            rs3.Parameters.AddWithValue("@prezzouni", clch4)
            rs3.Parameters.AddWithValue("@aliquotaiva", pric2)
            rs3.Parameters.AddWithValue("@sconto", clch7)
            rs3.Parameters.AddWithValue("@codice", clch11)
            rs3.Parameters.AddWithValue("@prez3", clch8)
            Dim mmds3 As MySql.Data.MySqlClient.MySqlDataAdapter = rs3.ExecuteScalar


        Next


        '-----------Scarica Garanzia in DB------------
        'Controllo se Effetti sono compilati la prima volta

        d3 = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5=@campoa5"
        ' Table01 keeps one warranty text per quote, with the ID as text in CampoA5. The count
        ' chooses between updating and inserting. count(CampoA6) skips NULL values, so a row whose
        ' CampoA6 is NULL counts as absent and another row is inserted.
        Dim rs12G As New MySql.Data.MySqlClient.MySqlCommand(d3, objConnection)
        rs12G.Parameters.AddWithValue("@campoa5", CStr(ID11))

        Dim report9b As MySql.Data.MySqlClient.MySqlDataReader = rs12G.ExecuteReader
        report9b.Read()
        count9b = CInt(report9b(0))

        report9b.Close()
        If count9b > 0 Then

            'Scarico precedente
            Dim garanzia1 As String = TextBox23.Text


            str = "UPDATE Table01 SET CampoA6=@campoa6 WHERE CampoA5=@campoa5"
            Dim rs9A As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs9A.Parameters.AddWithValue("@campoa6", garanzia1)
            rs9A.Parameters.AddWithValue("@campoa5", CStr(ID11))
            ' Every Table01 row for this ID gets the current TextBox23 text.
            mmds12b = rs9A.ExecuteScalar
        Else

            Dim ctrasporto99 As String = TextBox23.Text
            str = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES (@campoa5,@campoa6)"
            Dim rs7A As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs7A.Parameters.AddWithValue("@campoa5", CStr(ID11))
            rs7A.Parameters.AddWithValue("@campoa6", ctrasporto99)
            Dim mmds7A As MySql.Data.MySqlClient.MySqlDataAdapter = rs7A.ExecuteScalar

        End If

        If objConnection.State = ConnectionState.Closed Then
            ' Reopens the connection if it has been closed, because the log insert below needs it
            ' open.
            objConnection.Open()
        End If
        ' The user name logged with the operation is read from TextBox6 on the main form.
        Dim utente3c1 As String = Principale.TextBox6.Text


        str = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
        Dim rs3m As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
        rs3m.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
        ' The time parts are appended without zero-padding, so 9:05:03 is written as 9:5:3 after
        ' the date text.
        rs3m.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text names the quote by the number and year chosen in ComboBox7 and ComboBox1.
        rs3m.Parameters.AddWithValue("@testo", "Modificato il Preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        rs3m.Parameters.AddWithValue("@utente", utente3c1)
        Dim mmds3m As MySql.Data.MySqlClient.MySqlDataAdapter = rs3m.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        'Chiudo la connessione
        If objConnection.State = ConnectionState.Open Then
            ' The connection was already closed just above, so this check normally does nothing.
            objConnection.Close()
        End If


' A successful run also falls through to this label. Err.Number is 0 then, so the handler block is
' skipped.
Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The message shows only the error number and form name. The description goes to the
            ' log file.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Const attachment As String = "\Error.log"
            Dim percorso As String = Application.StartupPath
            Dim fileName = percorso & attachment

            ' AppendAllText creates Error.log in the startup folder if it is missing. Each error
            ' adds one line with day/month/year, hour:minute, error number, Erl, form name and
            ' description.
            File.AppendAllText(fileName, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & System.Environment.NewLine)
        End If

    End Sub

    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Allows digits, backspace (8) and comma (44). Setting Handled to True drops any other
        ' key, so the amount keeps the comma decimal style.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick

        ' Clears the 0,00 placeholder on click so typing starts from an empty box. Any other value
        ' is left as it is.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox16.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Drops every key press, so the year can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The Selezionare prompt is ignored. A real year refreshes the months, then disables and
        ' empties the number box so no quote from the old year stays selected.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub

    Private Sub riempimesi()
        On Error GoTo Err_

        'Comando per Leggere
        Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand
        ' Opens the shared connection only when closed. It is closed again at the end of the
        ' method.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection


        'Prelevamento Dati
        Dim str As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@anno) as T1"
        ' Counts the distinct months that have quotes in the chosen year. The count sets how many
        ' rows the loop below reads.
        Dim rs12 As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
        rs12.Parameters.AddWithValue("@anno", ComboBox1.Text)

        Dim report12 As MySql.Data.MySqlClient.MySqlDataReader = rs12.ExecuteReader
        report12.Read()

        Dim contaprev As Integer = CInt(report12(0))

        report12.Close()



        ' The old months are cleared before either branch, so a year with no quotes leaves the
        ' list empty.
        ComboBox9.Items.Clear()
        ''NON PRENDERE da qui a togliere


        If contaprev <> 0 Then

            ' Reads the same distinct months again and reads exactly the counted number of rows.
            ' For example, a count of 3 adds three items.
            str = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@anno) as T1"
            Dim rs99 As New MySql.Data.MySqlClient.MySqlCommand(str, objConnection)
            rs99.Parameters.AddWithValue("@anno", ComboBox1.Text)
            Dim report99 As MySql.Data.MySqlClient.MySqlDataReader = rs99.ExecuteReader
            For i = 0 To contaprev - 1
                report99.Read()

                ComboBox9.Items.Add(report99(0))

            Next

            report99.Close()
            ' The prompt text is set as plain text while the list holds only months.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With no quotes in the year, the month box shows this text and is disabled, so no
            ' month can be picked.
            ComboBox9.Text = "Nessun Preventivo"
            ComboBox9.Enabled = False
        End If

        'Chiudo la connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


Err_:
        ' Shows the error and appends it to Error.log in the same format as emettifattura. This
        ' handler does not close the connection.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Const attachment As String = "\Error.log"
            Dim percorso As String = Application.StartupPath
            Dim fileName = percorso & attachment

            File.AppendAllText(fileName, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & System.Environment.NewLine)
        Else
        End If


    End Sub

End Class
