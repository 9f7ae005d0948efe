' Rewrites a saved DDT in the MySQL database from what the zDelDDT form shows, and drives the year
' and month pickers used to choose it. emettifattura finds the DDT's ID from its number and year,
' rewrites the header, heading, customer copy and line rows keyed by that ID, and then logs the
' change in Operazioni. Every query runs on the shared objConnection, which is opened when closed
' and closed at the end. Choosing a year in ComboBox1 refills the month list in ComboBox9 and
' clears the number selection. The KeyPress handlers limit what can be typed into the year and
' amount boxes.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Concatenated straight into the DDT header UPDATE as the Giorno value, so it must hold a
    ''' plain integer when emettifattura runs.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' Month picker, filled by riempimesi with the distinct months that have DDTs in the chosen
    ''' year; its text becomes the Mese value of the header.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Writes the form back over an existing DDT in a fixed order: header, heading, customer,
    ''' lines, log. Each step uses ID_SCELTO from the first lookup. The heading step also fills the
    ''' shared Mod* variables, which the customer step then overwrites. Any change to that order
    ''' must keep this reuse in mind.
    ''' </summary>
    Private Sub emettifattura()
        Dim objcommand As MySqlCommand
        Dim objcommand2 As MySqlCommand
        Dim objreader As MySqlDataReader
        Dim objadapter As MySqlDataAdapter
        Dim valore As Double
        Dim conta As Integer
        Dim cerca As String
        Dim imvb As String
        Dim mesefatt As Integer
        Dim annofatt As Integer
        Dim giornofatt As Integer
        Dim _descrizione As String
        Dim _quantita As String
        Dim _prezzo As String
        Dim _id_vero As String
        Dim _sconto As String
        Dim percent As String
        Dim _un As String
        Dim ASLOUT As String
        Dim NUM As Integer
        Dim check_lista_list As String
        Dim idfatt As Integer
        Dim objcombuzzz As MySqlCommand
        Dim Numero As String
        Dim ModCliente As String = ""
        Dim ModCogn As String = "", ModNome As String = ""
        Dim ModVia As String = "", ModNC As String = "", ModCap As String = "", _
        ModCitta As String = "", ModNazio As String = "", ModPiva As String = "", ModCF As String = "", ModRea As String = "", ModLogo As String = ""

        Dim _codice As String
        Dim _conto As String
        Dim intestazione As String

        Dim ModProvincia As String = ""

        Dim cmdddt As MySqlCommand = New MySqlCommand

        ' Queries below assume an open connection; it is closed again only after the Operazioni
        ' insert.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        cmdddt.Connection = objConnection

        Dim DATTAAA As DateTime = DateTime.Now
        Dim DataAttuale As DateTime = DATTAAA.Date
        giornofatt = DataAttuale.Day
        mesefatt = DataAttuale.Month
        annofatt = DataAttuale.Year

        'Prendo l'ID della Fattura
        Dim stringasql = "SELECT ID FROM DDT WHERE Numero=@numero AND Anno=@anno"
        Dim cmd As MySqlCommand = New MySqlCommand(stringasql, objConnection)
        cmd.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim _reader As MySqlDataReader = cmd.ExecuteReader
        ' Read returns False when no DDT matches number and year, and Item(0) then throws. With
        ' several matches the first row returned is used.
        _reader.Read()
        Dim ID_SCELTO As Integer = _reader.Item(0)
        _reader.Close()

        'Modifco tutta la Testata della DDT
        Dim myCommand As MySqlCommand = New MySqlCommand("UPDATE DDT SET Numero=@numero,Giorno=" & GIORNO & ",Mese=@mese,Anno=@anno" & _
                                                         ",Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim" & _
                                                         " WHERE ID=" & ID_SCELTO & "", objConnection)
        ' Only GIORNO and ID_SCELTO are built into the SQL text. Everything else goes in as
        ' parameters, so quotes in the boxes reach the table unchanged.
        myCommand.Parameters.AddWithValue("@numero", ComboBox7.Text)
        myCommand.Parameters.AddWithValue("@mese", ComboBox9.Text)
        myCommand.Parameters.AddWithValue("@anno", ComboBox1.Text)
        myCommand.Parameters.AddWithValue("@pagamento", ComboBox4.Text)
        myCommand.Parameters.AddWithValue("@st", TextBox15.Text)
        myCommand.Parameters.AddWithValue("@sin", TextBox16.Text)
        myCommand.Parameters.AddWithValue("@sim", TextBox17.Text)
        ' ExecuteScalar runs the UPDATE. A statement with no result set returns Nothing, and that
        ' is what the adapter variable receives; the same pattern follows each write below.
        Dim objadapter12 As MySqlDataAdapter = myCommand.ExecuteScalar()

        'Controllo se ci sono i dati dell'intestazione
        stringasql = "SELECT count(*) FROM DatiDDT"
        Dim cmd4 As MySqlCommand = New MySqlCommand(stringasql, objConnection)
        Dim _reader4 As MySqlDataReader = cmd4.ExecuteReader
        _reader4.Read()
        Dim testo As Object = _reader4.Item(0)
        _reader4.Close()
        ' The heading is loaded only when DatiDDT holds exactly one row. With zero or several rows
        ' every Mod* value stays an empty string, and IntestazioneDDT is blanked.
        If testo = 1 Then
            'Si ci sono
            stringasql = "SELECT * FROM DatiDDT"
            Dim cmd3 As MySqlCommand = New MySqlCommand(stringasql, objConnection)
            Dim _reader3 As MySqlDataReader = cmd3.ExecuteReader
            _reader3.Read()
            ' Columns are read by position 1 to 10; column 0 is never read.
            ModNome = _reader3.Item(1).ToString
            ModVia = _reader3.Item(2).ToString
            ModNC = _reader3.Item(3).ToString
            ModCap = _reader3.Item(4).ToString
            ModCitta = _reader3.Item(5).ToString
            ModNazio = _reader3.Item(6).ToString
            ModPiva = _reader3.Item(7).ToString
            ModCF = _reader3.Item(8).ToString
            ModRea = _reader3.Item(9).ToString
            ModLogo = _reader3.Item(10).ToString
            _reader3.Close()
        End If

        'Modifico tutta l'Intestazione
        myCommand = New MySqlCommand("UPDATE IntestazioneDDT SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=" & ID_SCELTO & "", objConnection)
        myCommand.Parameters.AddWithValue("@nome", ModNome)
        myCommand.Parameters.AddWithValue("@via", ModVia)
        myCommand.Parameters.AddWithValue("@n", ModNC)
        myCommand.Parameters.AddWithValue("@cap", ModCap)
        myCommand.Parameters.AddWithValue("@citta", ModCitta)
        myCommand.Parameters.AddWithValue("@stato", ModNazio)
        myCommand.Parameters.AddWithValue("@piva", ModPiva)
        myCommand.Parameters.AddWithValue("@cf", ModCF)
        myCommand.Parameters.AddWithValue("@reg", ModRea)
        myCommand.Parameters.AddWithValue("@logo", ModLogo)
        Dim objadapter66 As MySqlDataAdapter = myCommand.ExecuteScalar()

        'Inserisco i Dati riguardanti il Cliente 
        Dim mystringasql As String = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        ' The customer ID is taken from CLIENTE at the position selected in ComboBox8. An index
        ' with no entry, including -1 when nothing is selected, raises an exception here.
        Dim cmd2 As MySqlCommand = New MySqlCommand(mystringasql, objConnection)
        Dim _reader4zz As MySqlDataReader = cmd2.ExecuteReader
        _reader4zz.Read()
        Dim esisteCliente As Object = _reader4zz.Item(0)
        _reader4zz.Close()
        ' Only an exact count of 1 counts as "customer still on file". Otherwise the fallback
        ' branch uses the on-screen fields.
        If esisteCliente = 1 Then
            'Se vero, significa che c'è un cliente in archivio correttamente e posso prenderne tutti  i dati!
            mystringasql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim cmd3zz As MySqlCommand = New MySqlCommand(mystringasql, objConnection)
            Dim _reader3zz As MySqlDataReader = cmd3zz.ExecuteReader
            _reader3zz.Read()
            ' These assignments overwrite the heading values read from DatiDDT. That is harmless
            ' only because IntestazioneDDT was already updated above. ModRea and ModLogo keep
            ' their DatiDDT values but are not used for the customer.
            ModCliente = _reader3zz.Item(1).ToString
            ModCogn = _reader3zz.Item(2).ToString
            ModNome = _reader3zz.Item(3).ToString
            ModVia = _reader3zz.Item(8).ToString
            ModNC = _reader3zz.Item(9).ToString
            ModCap = _reader3zz.Item(10).ToString
            ModCitta = _reader3zz.Item(7).ToString
            ModPiva = _reader3zz.Item(17).ToString
            ModCF = _reader3zz.Item(4).ToString
            ModProvincia = _reader3zz.Item(31).ToString
            ModNazio = _reader3zz.Item(11).ToString
            _reader3zz.Close()

            'Riempe la variabile del Tipo di Pagamento per il Database
            Dim riempe As String = ""
            ' The Intestazione column gets "R" when RadioButton1 is checked and "CN" otherwise, in
            ' both branches.
            If RadioButton1.Checked = True Then
                riempe = "R"
            Else
                riempe = "CN"
            End If

            mystringasql = "UPDATE ClienteDDT SET RagSociale=@ragsociale,Cognome=@cognome,Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Provincia=@provincia,Intestazione=@intestazione WHERE Fattura=" & ID_SCELTO

            Dim cmd3asZZZZ As MySqlCommand = New MySqlCommand(mystringasql, objConnection)
            cmd3asZZZZ.Parameters.AddWithValue("@ragsociale", ModCliente)
            cmd3asZZZZ.Parameters.AddWithValue("@cognome", ModCogn)
            cmd3asZZZZ.Parameters.AddWithValue("@nome", ModNome)
            cmd3asZZZZ.Parameters.AddWithValue("@via", ModVia)
            cmd3asZZZZ.Parameters.AddWithValue("@n", ModNC)
            cmd3asZZZZ.Parameters.AddWithValue("@cap", ModCap)
            cmd3asZZZZ.Parameters.AddWithValue("@citta", ModCitta)
            cmd3asZZZZ.Parameters.AddWithValue("@piva", ModPiva)
            cmd3asZZZZ.Parameters.AddWithValue("@cf", ModCF)
            cmd3asZZZZ.Parameters.AddWithValue("@stato", ModNazio)
            cmd3asZZZZ.Parameters.AddWithValue("@provincia", ModProvincia)
            cmd3asZZZZ.Parameters.AddWithValue("@intestazione", riempe)
            Dim _reader3asZZZZ As MySqlDataAdapter = cmd3asZZZZ.ExecuteScalar()
        Else
            ' The customer record is gone, so the values come from the text boxes as displayed.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            ModCliente = TextBox20.Text
            ModCogn = TextBox19.Text
            ModNome = TextBox21.Text
            ModVia = TextBox4.Text
            ModNC = TextBox5.Text
            ModCap = TextBox7.Text
            ModCitta = TextBox3.Text
            ModPiva = TextBox8.Text
            ModCF = TextBox9.Text
            ModNazio = TextBox18.Text
            ModProvincia = TextBox22.Text
            'Eseguo l'else di prima
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox8.Text = TextBox8.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            TextBox4.Text = TextBox4.Text.Replace("'", "''")
            TextBox5.Text = TextBox5.Text.Replace("'", "''")
            TextBox6.Text = TextBox6.Text.Replace("'", "''")
            TextBox7.Text = TextBox7.Text.Replace("'", "''")
            TextBox9.Text = TextBox9.Text.Replace("'", "''")
            TextBox20.Text = TextBox20.Text.Replace("'", "''")
            TextBox19.Text = TextBox19.Text.Replace("'", "''")
            TextBox21.Text = TextBox21.Text.Replace("'", "''")
            TextBox22.Text = TextBox22.Text.Replace("'", "''")
            TextBox18.Text = TextBox18.Text.Replace("'", "''")

            'Riempe la variabile del Tipo di Pagamento per il Database
            Dim riempe As String = ""
            If RadioButton1.Checked = True Then
                riempe = "R"
            Else
                riempe = "CN"
            End If

            mystringasql = "UPDATE ClienteDDT SET RagSociale=@ragsociale,Cognome=@cognome,Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Provincia=@provincia,Intestazione=@intestazione WHERE Fattura=" & ID_SCELTO

            Dim cmd3as As MySqlCommand = New MySqlCommand(mystringasql, objConnection)
            ' In this branch the values are the displayed fields, taken before they were escaped.
            cmd3as.Parameters.AddWithValue("@ragsociale", ModCliente)
            cmd3as.Parameters.AddWithValue("@cognome", ModCogn)
            cmd3as.Parameters.AddWithValue("@nome", ModNome)
            cmd3as.Parameters.AddWithValue("@via", ModVia)
            cmd3as.Parameters.AddWithValue("@n", ModNC)
            cmd3as.Parameters.AddWithValue("@cap", ModCap)
            cmd3as.Parameters.AddWithValue("@citta", ModCitta)
            cmd3as.Parameters.AddWithValue("@piva", ModPiva)
            cmd3as.Parameters.AddWithValue("@cf", ModCF)
            cmd3as.Parameters.AddWithValue("@stato", ModNazio)
            cmd3as.Parameters.AddWithValue("@provincia", ModProvincia)
            cmd3as.Parameters.AddWithValue("@intestazione", riempe)
            Dim _reader3as As MySqlDataAdapter = cmd3as.ExecuteScalar()
            ' Undoes the doubling above. A box that held '' before would have become '''' and
            ' comes back as ''.
            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            TextBox20.Text = TextBox20.Text.Replace("''", "'")
            TextBox19.Text = TextBox19.Text.Replace("''", "'")
            TextBox21.Text = TextBox21.Text.Replace("''", "'")
            TextBox22.Text = TextBox22.Text.Replace("''", "'")
            TextBox18.Text = TextBox18.Text.Replace("''", "'")
        End If

        'Ora cancello tutto il contenuto della DDT
        Dim mystring As String = "DELETE FROM ContenutoDDT WHERE Fattura=" & ID_SCELTO & ""
        ' Every existing line of this DDT is deleted and the grid is written in again. Nothing
        ' wraps the delete and the inserts together, so an exception during the loop leaves only
        ' the rows inserted so far.
        Dim cmd9 As MySqlCommand = New MySqlCommand(mystring, objConnection)
        Dim objreader9 As MySqlDataAdapter = cmd9.ExecuteScalar()

        'Ora reinserisco i dati 
        For conta = 0 To DataGridView1.RowCount - 1
            _descrizione = DataGridView1.Rows(conta).Cells(3).Value
            _codice = DataGridView1.Rows(conta).Cells(0).Value
            _quantita = DataGridView1.Rows(conta).Cells(1).Value
            _id_vero = DataGridView1.Rows(conta).Cells(2).Value
            _un = DataGridView1.Rows(conta).Cells(4).Value
            percent = DataGridView1.Rows(conta).Cells(6).Value
            _prezzo = DataGridView1.Rows(conta).Cells(7).Value
            _conto = DataGridView1.Rows(conta).Cells(2).Value
            ' The rate text in cell 6 maps to a fraction: "4" gives 0.04, "10" gives 0.1, "20"
            ' gives 0.2 and "Esente" gives 0. Any other text leaves valore as it was after the
            ' previous row, or 0 on the first row.
            If percent = "4" Then
                valore = 0.04
            End If
            If percent = "10" Then
                valore = 0.1
            End If
            If percent = "20" Then
                valore = 0.2
            End If
            If percent = "Esente" Then
                valore = 0
            End If

            'Inserimento nel database delle righe della stampa
            mystring = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (" & ID_SCELTO & ",@descrizione,@codice,@quantita,@un,@aliquota,@prezzo,@conto)"
            ' Values are matched to columns by position. Descrizione gets cell 3, Un gets cell 0,
            ' Quantità gets cell 1, PrezzoUni gets cell 4, AliquotaIVA gets the rate, Sconto gets
            ' cell 7 and CODICE gets cell 2.
            Dim cmd5 As MySqlCommand = New MySqlCommand(mystring, objConnection)
            cmd5.Parameters.AddWithValue("@descrizione", _descrizione)
            cmd5.Parameters.AddWithValue("@codice", _codice)
            cmd5.Parameters.AddWithValue("@quantita", _quantita)
            cmd5.Parameters.AddWithValue("@un", _un)
            ' CStr formats the fraction with the current culture, so 0.04 is stored as "0,04"
            ' under an Italian locale.
            cmd5.Parameters.AddWithValue("@aliquota", CStr(valore))
            cmd5.Parameters.AddWithValue("@prezzo", _prezzo)
            cmd5.Parameters.AddWithValue("@conto", _conto)
            Dim _reader5 As MySqlDataAdapter = cmd5.ExecuteScalar()
        Next

        ' Reopens the connection if it has been closed, so the log insert has an open connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The user recorded in the log is whatever Principale's TextBox6 currently shows.
        Dim NOTAZ As String = Principale.TextBox6.Text
        'Scrivo in Operazioni
        mystringasql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
        Dim commd24 As MySqlCommand = New MySqlCommand(mystringasql, objConnection)
        commd24.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
        ' Hour, minute and second are joined without padding, so 09:05:03 becomes "9:5:3" after
        ' the date.
        commd24.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' The log text names the DDT by the number in ComboBox7 and the year in ComboBox1.
        commd24.Parameters.AddWithValue("@testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        commd24.Parameters.AddWithValue("@utente", NOTAZ)
        Dim objadapter24 As MySqlDataAdapter = commd24.ExecuteScalar()

        'Chiudo le connessioni
        If objConnection.State = ConnectionState.Open Then
            ' Closes the shared connection once every write has run.
            objConnection.Close()
        End If
        _reader4zz.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' This method has no On Error statement, so execution reaches this label only by falling through
' after the normal close. The block acts only if Err.Number is non-zero.
errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf + _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Error.log sits in the application's startup folder. Each entry is appended as a
            ' single line holding day/month/year, time, error number and description.
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute.ToString & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCr + vbLf)
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Lets through only digits, Backspace (8) and comma (44), the decimal separator of the
        ' "0,00" format. Every other key is swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub


    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' A click here empties the box only when it holds exactly 0,00.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub


    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Works like TextBox15: a click clears the box only when it shows exactly 0,00.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same digit, Backspace and comma filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub


    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Clears TextBox17 on click only when it still holds exactly 0,00.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Every keystroke is swallowed, so a year can only be picked from the list.
        e.Handled = True
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' The "Selezionare" placeholder is ignored. Any real year refills the months before the
        ' number picker is disabled and cleared, so a new DDT must be chosen for that year.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            Call riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            Call cancellafattura()
        End If
    End Sub

    Private Sub riempimesi()
        ' Any error jumps to the handler at the end, which closes the connection before reporting.
        On Error GoTo STO_MERDA
        Dim commd4 As MySqlCommand = New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        commd4.Connection = objConnection
        Dim objcommand4 As MySqlCommand
        Dim objreader4 As MySqlDataReader
        Dim stringasql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@anno) as T1"
        objcommand4 = New MySqlCommand(stringasql, objConnection)
        objcommand4.Parameters.AddWithValue("@anno", ComboBox1.Text)
        objreader4 = objcommand4.ExecuteReader
        objreader4.Read()
        ' The count of distinct months for the year decides how many rows are read next. For
        ' example, DDTs in months 3, 3 and 5 give 2.
        Dim conta5 As Integer = objreader4.Item(0)
        objreader4.Close()
        ' The list is emptied before either outcome, so months from an earlier year never remain.
        ComboBox9.Items.Clear()
        If conta5 <> 0 Then
            stringasql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@anno) as T1"
            Dim commd As MySqlCommand = New MySqlCommand(stringasql, objConnection)
            commd.Parameters.AddWithValue("@anno", ComboBox1.Text)
            Dim objreader1 As MySqlDataReader = commd.ExecuteReader
            Dim i As Integer
            ' Reads exactly conta5 rows, in the order the server returns them. If fewer come back,
            ' Item throws and control goes to the handler.
            For i = 0 To conta5 - 1
                objreader1.Read()
                ComboBox9.Items.Add(objreader1.Item(0))
            Next
            objreader1.Close()
            ' With months available the picker shows the "Selezionare" prompt and stays enabled.
            ' With none it shows "Nessun DDT" and is disabled.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Leaves before the handler, so a successful run writes no log entry.
        Exit Sub
STO_MERDA:
        If Err.Number Then
            ' The connection is closed first, so an error does not leave it open for the next
            ' query.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf + _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            ' Appends the same single-line format as emettifattura to Error.log in the startup
            ' folder.
            File.AppendAllText(percorso, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute.ToString & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCr + vbLf)
        End If
    End Sub

End Class
