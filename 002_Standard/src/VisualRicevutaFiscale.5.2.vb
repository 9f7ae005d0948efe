' Rewrites a stored fiscal receipt from what the form shows, and fills the month list when a year
' is picked. emettifattura finds the receipt ID from number and year, updates the receipt row, and
' copies the issuer data from DatiFatture into the header table. It then copies the customer data
' from Anagrafica, or from the form's boxes if the customer is gone, replaces every line item with
' the grid rows, and logs the action in Operazioni. All queries share the form-level objConnection
' and use positional OleDb parameters, so the order of AddWithValue calls must match the order of
' the ? marks. Choosing a year fills ComboBox9 through riempimesi and resets ComboBox7, and three
' text boxes accept only digits, comma and backspace.
Imports System.io
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every write depends on NUMEROFATTURA, found by the first query, so that lookup must come
    ''' first. The statements run one by one with no transaction, so an exception in the Catch
    ''' leaves the writes already made in the database.
    ''' </summary>
    Private Sub emettifattura()
        Dim IVA As Double
        Dim dataReader As OleDb.OleDbDataReader
        Dim cmd3 As OleDb.OleDbCommand
        Dim Da3, Da6 As OleDb.OleDbDataAdapter
        Dim numero1 As Integer
        Dim numero2 As Integer
        Dim NUMERO3 As Integer
        Dim strSQL As String
        Dim Oggi As Date

        Dim nome1, VIA1, NUM1, CAP1, CITTA1, CF, PIVA, Stato1 As String
        Dim nome2, VIA2, NUM2, CAP2, CITTA2, CF2, PIVA2, Regione2, Stato2, Intestazione As String
        Dim NUMEROFATTURA As Integer
        Dim prov1 As Object

        Dim CMD1, CMD2, cmdcont As OleDb.OleDbCommand
        Dim lettore1, lettore2 As OleDb.OleDbDataReader
        Dim Da2 As OleDb.OleDbDataAdapter
        Dim cmd4 As OleDb.OleDbCommand
        Dim cmd5 As OleDb.OleDbCommand
        Dim Da5 As OleDb.OleDbDataAdapter

        Dim destinazione, utente, str9, str7, QUANTITA, PREZZO, sconto As String

        Try
            Dim cmdCheck As New OleDb.OleDbCommand
            ' The connection must be closed on entry: opening an OleDbConnection that is already
            ' open throws, which sends control to the Catch before anything is written.
            objConnection.Open()
            cmdCheck.Connection = objConnection
            Oggi = Date.Now.Date
            numero2 = Oggi.Day
            NUMERO3 = Oggi.Month
            numero1 = Oggi.Year


            'ESTRAGGO NUMERO RICEVUTA
            strSQL = "SELECT ID FROM RicevuteFiscali WHERE Numero=? AND Anno=?"
            ' Numero comes from ComboBox7 and Anno from ComboBox1, in that order. If no row
            ' matches, Read returns False and reading lettore1(0) throws, so the method ends in
            ' the Catch with nothing changed.
            CMD2 = New OleDb.OleDbCommand(strSQL, objConnection)
            CMD2.Parameters.AddWithValue("?", ComboBox7.Text)
            CMD2.Parameters.AddWithValue("?", ComboBox1.Text)
            lettore1 = CMD2.ExecuteReader
            lettore1.Read()
            NUMEROFATTURA = lettore1(0)
            lettore1.Close()

            ' Giorno is put into the text from GIORNO, and the receipt ID is also put in as text.
            ' The seven parameters below fill Numero, Mese, Anno, Pagamento, ST, SIN and SIM in
            ' that order. ExecuteScalar is used here just to run the UPDATE.
            strSQL = "UPDATE RicevuteFiscali SET Numero=?,Giorno=" & GIORNO & ",Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=" & NUMEROFATTURA & ""
            cmdcont = New OleDb.OleDbCommand(strSQL, objConnection)
            cmdcont.Parameters.AddWithValue("?", ComboBox7.Text)
            cmdcont.Parameters.AddWithValue("?", ComboBox9.Text)
            cmdcont.Parameters.AddWithValue("?", ComboBox1.Text)
            cmdcont.Parameters.AddWithValue("?", ComboBox4.Text)
            cmdcont.Parameters.AddWithValue("?", TextBox15.Text)
            cmdcont.Parameters.AddWithValue("?", TextBox16.Text)
            cmdcont.Parameters.AddWithValue("?", TextBox17.Text)
            Da6 = cmdcont.ExecuteScalar

            ' Only the first row of DatiFatture is read. Its columns are taken by position 1 to
            ' 10, so a change in the table's column order changes what is written into the header.
            strSQL = "SELECT * FROM DatiFatture"
            cmd3 = New OleDb.OleDbCommand(strSQL, objConnection)
            dataReader = cmd3.ExecuteReader
            dataReader.Read()

            ''''''''''''''''''' INSERISCO I DATI DELL'INTESTAZIONE NELLA TABELLA DELLE FATTURE ''''''''''''''''''''''''''

            'E' La ditta che eemette la fattura
            nome2 = dataReader.Item(1).ToString
            VIA2 = dataReader.Item(2).ToString
            NUM2 = dataReader.Item(3).ToString
            CAP2 = dataReader.Item(4).ToString
            CITTA2 = dataReader.Item(5).ToString
            Stato2 = dataReader.Item(6).ToString
            PIVA2 = dataReader.Item(7).ToString
            CF2 = dataReader.Item(8).ToString
            Regione2 = dataReader.Item(9).ToString '1=regime semplificato,0 =ordinario
            Intestazione = dataReader.Item(10).ToString

            dataReader.Close()
            ' The header row is matched by Fattura equal to the receipt ID. If no such row exists,
            ' the UPDATE changes nothing and raises no error.
            strSQL = "UPDATE IntestazioneRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=" & NUMEROFATTURA & ""
            cmd5 = New OleDb.OleDbCommand(strSQL, objConnection)
            cmd5.Parameters.AddWithValue("?", nome2)
            cmd5.Parameters.AddWithValue("?", VIA2)
            cmd5.Parameters.AddWithValue("?", NUM2)
            cmd5.Parameters.AddWithValue("?", CAP2)
            cmd5.Parameters.AddWithValue("?", CITTA2)
            cmd5.Parameters.AddWithValue("?", Stato2)
            cmd5.Parameters.AddWithValue("?", PIVA2)
            cmd5.Parameters.AddWithValue("?", CF2)
            cmd5.Parameters.AddWithValue("?", Regione2)
            cmd5.Parameters.AddWithValue("?", Intestazione)
            Da5 = cmd5.ExecuteScalar


            '''''''''''''''''' UPDATE PER CL ''''''''''''''''''

            'serve a sapere se la persona c'è ancora sul database
            strSQL = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            cmdcont = New OleDb.OleDbCommand(strSQL, objConnection)
            ' This reader stays open through the rest of the sequence and is closed only after the
            ' log entry is written.
            lettore2 = cmdcont.ExecuteReader()


            lettore2.Read()
            ' A count of exactly 1 takes the database branch. A count of 0, meaning the customer
            ' was deleted, goes to the Else branch, which writes the values shown on the form.
            If lettore2(0) = 1 Then

                strSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
                CMD1 = New OleDb.OleDbCommand(strSQL, objConnection)
                dataReader = CMD1.ExecuteReader
                dataReader.Read()

                ''''''''''''''''''' INSERISCO I DATI DEL CLIENTE NELLA TABELLA DELLE FATTURE ''''''''''''''''''''''''''''
                nome1 = dataReader.Item(1).ToString
                VIA1 = dataReader.Item(2).ToString
                NUM1 = dataReader.Item(3).ToString
                CAP1 = dataReader.Item(4).ToString
                CITTA1 = dataReader.Item(5).ToString
                PIVA = dataReader.Item(6).ToString
                CF = dataReader.Item(7).ToString
                ' The province comes from column 31 and the state from column 11. The other
                ' customer fields come from positions 1 to 7.
                prov1 = dataReader.Item(31).ToString
                Stato1 = dataReader.Item(11).ToString

                dataReader.Close()
                ' RadioButton1 picks the code saved in the customer's Intestazione field: "R" when
                ' checked, "CN" otherwise. The same choice is repeated in the Else branch.
                If RadioButton1.Checked = True Then
                    Intestazione = "R"
                Else
                    Intestazione = "CN"
                End If
                strSQL = "UPDATE ClienteRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?  WHERE Fattura=" & NUMEROFATTURA & ""
                cmd4 = New OleDb.OleDbCommand(strSQL, objConnection)
                cmd4.Parameters.AddWithValue("?", nome1)
                cmd4.Parameters.AddWithValue("?", VIA1)
                cmd4.Parameters.AddWithValue("?", NUM1)
                cmd4.Parameters.AddWithValue("?", CAP1)
                cmd4.Parameters.AddWithValue("?", CITTA1)
                cmd4.Parameters.AddWithValue("?", PIVA)
                cmd4.Parameters.AddWithValue("?", CF)
                cmd4.Parameters.AddWithValue("?", Stato1)
                cmd4.Parameters.AddWithValue("?", prov1)
                cmd4.Parameters.AddWithValue("?", Intestazione)
                Da2 = cmd4.ExecuteScalar
            Else
                ' After the warning, the customer fields come from the form's controls in the same
                ' parameter order as the other branch: Nome from ComboBox1, then TextBox8, 3, 4,
                ' 5, 7, 9, 18 and 22.
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La ricevuta fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
                If RadioButton1.Checked = True Then
                    Intestazione = "R"
                Else
                    Intestazione = "CN"
                End If
                strSQL = "UPDATE ClienteRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=? WHERE Fattura=" & NUMEROFATTURA & ""
                cmd4 = New OleDb.OleDbCommand(strSQL, objConnection)
                cmd4.Parameters.AddWithValue("?", ComboBox1.Text)
                cmd4.Parameters.AddWithValue("?", TextBox8.Text)
                cmd4.Parameters.AddWithValue("?", TextBox3.Text)
                cmd4.Parameters.AddWithValue("?", TextBox4.Text)
                cmd4.Parameters.AddWithValue("?", TextBox5.Text)
                cmd4.Parameters.AddWithValue("?", TextBox7.Text)
                cmd4.Parameters.AddWithValue("?", TextBox9.Text)
                cmd4.Parameters.AddWithValue("?", TextBox18.Text)
                cmd4.Parameters.AddWithValue("?", TextBox22.Text)
                cmd4.Parameters.AddWithValue("?", Intestazione)
                Da2 = cmd4.ExecuteScalar
            End If

            ''''''''''''''''''''''''''' INSERISCO DATI FATTURA ''''''''''''''''''''''''''''''''''''''

            'CANCELLO PRIMA TUTTI I DATI DI TALE FATTURA
            strSQL = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & NUMEROFATTURA & ""
            cmd3 = New OleDb.OleDbCommand(strSQL, objConnection)
            Da3 = cmd3.ExecuteScalar


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'faccio un ciclo per tutti i singoli elementi da inserire
            For i = 0 To DataGridView1.RowCount - 1

                ' Cells are mapped by index: cell 3 goes to Descrizione, 0 to Un, 1 to Quantità, 4
                ' to PrezzoUni and 7 to Sconto. Cell 6 only selects the VAT rate.
                destinazione = DataGridView1.Rows(i).Cells(3).Value
                utente = DataGridView1.Rows(i).Cells(0).Value

                str9 = DataGridView1.Rows(i).Cells(1).Value
                str7 = DataGridView1.Rows(i).Cells(2).Value
                QUANTITA = DataGridView1.Rows(i).Cells(4).Value

                PREZZO = DataGridView1.Rows(i).Cells(6).Value
                sconto = DataGridView1.Rows(i).Cells(7).Value

                ' The text of cell 6 picks the rate: "4" gives 0.04, "10" gives 0.1, "20" gives
                ' 0.2 and "Esente" gives 0. Any other text keeps the previous row's rate, or 0 on
                ' the first row because a Double starts at 0.
                If PREZZO = "4" Then
                    IVA = 0.04
                End If
                If PREZZO = "10" Then
                    IVA = 0.1
                End If
                If PREZZO = "20" Then
                    IVA = 0.2
                End If
                If PREZZO = "Esente" Then
                    IVA = 0
                End If

                ' Only the receipt ID is put into the text. The six ? marks fill Descrizione, Un,
                ' Quantità, PrezzoUni, AliquotaIVA and Sconto in that order.
                strSQL = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & NUMEROFATTURA & ",?,?,?,?,?,?)"

                cmdcont = New OleDb.OleDbCommand(strSQL, objConnection)
                cmdcont.Parameters.AddWithValue("?", destinazione)
                cmdcont.Parameters.AddWithValue("?", utente)
                cmdcont.Parameters.AddWithValue("?", str9)
                cmdcont.Parameters.AddWithValue("?", QUANTITA)
                ' CStr formats with the current culture, so a rate of 0.1 is stored as "0,1" on an
                ' Italian-locale machine and as "0.1" on an English one.
                cmdcont.Parameters.AddWithValue("?", CStr(IVA))
                cmdcont.Parameters.AddWithValue("?", sconto)
                Dim Da7 As OleDb.OleDbDataAdapter
                Da7 = cmdcont.ExecuteScalar
            Next

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


            'scrivo l'operazione nel database
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Da8 As OleDb.OleDbDataAdapter
            Dim STR8 As String
            STR8 = Principale.TextBox6.Text
            ' Date and time are put in as text. The date format follows the culture, and hour and
            ' minute are not zero-padded, so 9:05 is written as "9:5".
            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
            cmdcont = New OleDb.OleDbCommand(strSQL, objConnection)
            ' The log text records the receipt number from ComboBox7 and the year from ComboBox1.
            ' The user name is read from TextBox6 on the Principale form.
            cmdcont.Parameters.AddWithValue("?", "Visualizzata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            cmdcont.Parameters.AddWithValue("?", STR8)
            Da8 = cmdcont.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            lettore2.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' Each log entry is one line: day/month/year, "Ora:" with hour and minute, the
                ' error number, Err.Erl, the form name and the description.
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch
            ' Inside the Catch, Err describes the caught exception. Its number and description go
            ' to a message box and are appended to Error.log in the startup folder. The connection
            ' is closed first, and the method then returns.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The same filter is used on TextBox16 and TextBox17. Together these three boxes supply the
    ''' ST, SIN and SIM values that emettifattura saves, so a comma decimal such as 12,50 can be
    ''' typed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Non permette altri caratteri se non i numeri, la virgola e il pulsante back (backspace)
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            '44 è il codice carattere della ","
            ' handled = true vuole dire che il compoenent non risponderà al carattere, quindi: 
            ' il carattere non verrà visualizzato
            e.Handled = True

        End If
    End Sub


    ''' <summary>
    ''' The check and clearing apply to TextBox12, not to the clicked box. The handlers for
    ''' TextBox16 and TextBox17 do the same.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Non permette altri caratteri se non i numeri, la virgola e il pulsante back (backspace)
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            '44 è il codice carattere della ","
            ' handled = true vuole dire che il compoenent non risponderà al carattere, quindi: 
            ' il carattere non verrà visualizzato
            e.Handled = True

        End If
    End Sub


    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Non permette altri caratteri se non i numeri, la virgola e il pulsante back (backspace)
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then

            '44 è il codice carattere della ","
            ' handled = true vuole dire che il compoenent non risponderà al carattere, quindi: 
            ' il carattere non verrà visualizzato
            e.Handled = True

        End If
    End Sub


    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Any year other than the "Selezionare" placeholder reloads the months, then disables and
    ''' empties ComboBox7 and calls cancellafattura. As a result, no receipt number from the
    ''' previous year stays selected.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            Call riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            Call cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Runs two queries for the year in ComboBox1: the first counts the distinct months, and the
    ''' second lists them. The count sets how many rows the loop reads. The connection is opened
    ''' only if it is closed and is closed again on exit.
    ''' </summary>
    Private Sub riempimesi()
        Dim CMD2, cmdCheck As OleDb.OleDbCommand
        Dim numero1 As Integer
        Dim lettore1 As OleDb.OleDbDataReader
        Dim cmd3 As OleDb.OleDbCommand
        Dim strSQL As String
        Dim lista As OleDb.OleDbDataReader
        Dim i As Integer

        Try
            cmdCheck = New OleDb.OleDbCommand
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            cmdCheck.Connection = objConnection

            ' Example: receipts in months 1, 1 and 3 of the chosen year give a count of 2 and a
            ' list of 1 and 3. There is no ORDER BY, so the order of the list is not fixed.
            strSQL = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=?)"
            CMD2 = New OleDb.OleDbCommand(strSQL, objConnection)
            CMD2.Parameters.AddWithValue("?", ComboBox1.Text)
            lettore1 = CMD2.ExecuteReader
            lettore1.Read()
            numero1 = lettore1(0)
            lettore1.Close()
            ' The list is cleared before it is filled, so months from a previously chosen year do
            ' not remain.
            ComboBox9.Items.Clear()

            If numero1 <> 0 Then


                strSQL = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=?)"
                cmd3 = New OleDb.OleDbCommand(strSQL, objConnection)
                cmd3.Parameters.AddWithValue("?", ComboBox1.Text)
                lista = cmd3.ExecuteReader


                'se ci sono RF in quell'anno
                For i = 0 To numero1 - 1
                    lista.Read()
                    ComboBox9.Items.Add(lista(0))
                Next
                lista.Close()

                ' With months found, the combo shows the "Selezionare" placeholder and is enabled.
                ' With none, it shows a message and is disabled, so no month can be chosen.
                ComboBox9.Text = "Selezionare"
                ComboBox9.Enabled = True
            Else
                ComboBox9.Text = "Nessuna Ricevuta Fiscale"
                ComboBox9.Enabled = False
            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch
            ' Closing the connection here lets the next method that checks its state reopen it.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

End Class
