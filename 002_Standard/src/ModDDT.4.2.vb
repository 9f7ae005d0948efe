' Saves the edits to an existing DDT: it looks up the record's ID from the chosen number and year,
' then updates the DDT row. It copies issuer data from DatiDDT and customer data, from Fornitori
' or from the form's text boxes, into tables keyed by that ID. It then replaces every content row
' with the grid rows, updates or inserts the section-two row in Table02, and logs the operation.
' The ID read first (num) is the key for every later statement, so that lookup has to run before
' anything else. The remaining handlers limit what can be typed in the amount and year boxes and
' reset the number and month controls when a year is chosen.
Imports System.Data.OleDb

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

#Region " Salva la fattura "

    ''' <summary>
    ''' Runs as one linear sequence on the shared objConnection, opening it when it is closed. Any
    ''' runtime error jumps to gestioneerrore, so statements after the failing one are skipped while
    ''' earlier writes stay in the database.
    ''' </summary>
    Private Sub emettifattura()

        Dim inserisci As OleDbCommand
        Dim inserisci1 As OleDbCommand
        Dim cercaclienti As OleDbDataReader
        Dim comando As OleDbCommand
        Dim eliminaprecedenti As OleDbCommand
        Dim eliminaprecedenti1 As OleDbDataAdapter
        Dim giornooggi As Integer, mese As Integer, anno As Integer
        Dim oggi As Date
        Dim modifica As OleDbCommand
        Dim modifica1 As OleDbDataAdapter
        Dim modifica2 As OleDbCommand
        Dim modifica3 As OleDbDataAdapter
        Dim ricevi As OleDbDataReader
        Dim clientecognome As String
        Dim ID As Object
        Dim scrittura As OleDbCommand
        Dim codice101 As String
        Dim caratteri As String
        Dim ricevi2 As OleDbDataReader
        Dim num As Integer
        Dim riga As Integer
        Dim fornitore As String
        Dim ragagg As String
        Dim cognomeagg As String
        Dim nomeagg As String
        Dim viaagg As String
        Dim Nagg As String
        Dim capagg As String
        Dim Cittaagg As String
        Dim pivaagg As String
        Dim cfagg As String
        Dim provagg As String
        Dim statoagg As String
        Dim creazione As OleDbCommand
        Dim creazione1 As OleDbDataAdapter
        Dim unagg As String
        Dim quantitàagg As String
        Dim prezzoagg As String
        Dim ivaagg As String
        Dim scontoagg As String
        Dim iva As Double
        Dim codiceagg As String
        Dim aggiornaqecc As OleDbCommand
        Dim aggiornaqecc1 As OleDbDataAdapter
        Dim aggiungiqecc As OleDbCommand
        Dim aggiungiqecc1 As OleDbDataAdapter
        Dim ecccampoa2 As String
        Dim eccanno As String
        Dim ecccampoa3 As String
        Dim ecccampoa4 As String
        Dim lemmanda As String
        Dim qecc As OleDbCommand
        Dim qecc2 As OleDbDataReader
        Dim qeccdoc As Integer

        ' The handler label is at the end of the method, so a normal run also falls through into
        ' it; the Err.Number check there keeps it silent in that case.
        On Error GoTo gestioneerrore

        ecccampoa2 = ""
        clientecognome = ""
        fornitore = ""
        codice101 = ""
        eccanno = ""
        ecccampoa3 = ""
        caratteri = ""
        lemmanda = ""
        ragagg = ""

        comando = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        ' Preleviamo le notizie dell'ultima fattura. 
        ' ------------------------------------------ 
        oggi = Date.Now.Date
        giornooggi = oggi.Day
        mese = oggi.Month
        anno = oggi.Year

        ' Number and year together identify the DDT; the ID found here becomes num, the
        ' Fattura/CampoA1 key used by every later statement.
        inserisci = New OleDbCommand("SELECT ID FROM DDT WHERE Numero=? AND Anno=?", objConnection)
        inserisci.Parameters.AddWithValue("?", ComboBox7.Text)
        inserisci.Parameters.AddWithValue("?", ComboBox1.Text)
        ricevi2 = inserisci.ExecuteReader
        ' If no DDT matches, Read returns False and reading ricevi2(0) raises an error, which
        ' sends control to gestioneerrore before anything is written.
        ricevi2.Read()
        num = ricevi2(0) ' numero fattura
        ricevi2.Close()

        ' Modifichiamo la fattura. 
        ' ------------------------ 
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If

        ' OleDb parameters are positional, so the AddWithValue calls below must stay in the same
        ' order as the placeholders: number, day, month (ComboBox9), year, payment, the three
        ' amounts, then the ID.
        modifica = New OleDbCommand("UPDATE DDT SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?", objConnection)
        modifica.Parameters.AddWithValue("?", ComboBox7.Text)
        modifica.Parameters.AddWithValue("?", GIORNO)
        modifica.Parameters.AddWithValue("?", ComboBox9.Text)
        modifica.Parameters.AddWithValue("?", ComboBox1.Text)
        modifica.Parameters.AddWithValue("?", ComboBox4.Text)
        modifica.Parameters.AddWithValue("?", TextBox15.Text)
        modifica.Parameters.AddWithValue("?", TextBox16.Text)
        modifica.Parameters.AddWithValue("?", TextBox17.Text)
        modifica.Parameters.AddWithValue("?", num)
        modifica1 = modifica.ExecuteScalar
        ' ------------------------ 
        ' FINE - Modifichiamo la fattura. 

        ' ------------------------------- 
        ' Trasferiamo l'intestazione che era impostata. 
        inserisci1 = New OleDbCommand("SELECT count(*) FROM DatiDDT", objConnection)
        ricevi = inserisci1.ExecuteReader
        ricevi.Read()
        ID = ricevi(0)
        ricevi.Close()

        If ID = 1 Then

            inserisci1 = New OleDbCommand("SELECT * FROM DatiDDT", objConnection)
            ricevi = inserisci1.ExecuteReader
            ricevi.Read()
            ragagg = ricevi(1).ToString()
            cognomeagg = ricevi(2).ToString()
            nomeagg = ricevi(3).ToString()
            viaagg = ricevi(4).ToString()
            Nagg = ricevi(5).ToString()
            capagg = ricevi(6).ToString()
            Cittaagg = ricevi(7).ToString()
            pivaagg = ricevi(8).ToString()
            cfagg = ricevi(9).ToString()
            provagg = ricevi(10).ToString()
            ' Quotes are doubled because these values are pasted into the SQL text below inside
            ' single-quoted literals. For example, O'Neil becomes O''Neil, which Access reads back
            ' as one quote.
            ragagg = ragagg.Replace("'", "''")
            cognomeagg = cognomeagg.Replace("'", "''")
            nomeagg = nomeagg.Replace("'", "''")
            viaagg = viaagg.Replace("'", "''")
            Nagg = Nagg.Replace("'", "''")
            capagg = capagg.Replace("'", "''")
            Cittaagg = Cittaagg.Replace("'", "''")
            pivaagg = pivaagg.Replace("'", "''")
            cfagg = cfagg.Replace("'", "''")
            provagg = provagg.Replace("'", "''")
            ricevi.Close()
        End If

        ' Values are placed by position: DatiDDT columns 1 to 10 go, in order, to Nome, Via, N,
        ' CAP, Citta, Stato, Piva, CF, Reg and Logo of the header row whose Fattura equals num.
        modifica2 = New OleDbCommand("UPDATE IntestazioneDDT SET Nome='" & ragagg & "',Via='" & cognomeagg & "',N='" & nomeagg & "',CAP='" & viaagg & "',Citta='" & Nagg & "',Stato='" & capagg & "',Piva='" & Cittaagg & "',CF='" & pivaagg & "',Reg='" & cfagg & "',Logo='" & provagg & "' WHERE Fattura=" & num & "", objConnection)
        modifica3 = modifica2.ExecuteScalar

        ' FINE - Trasferiamo l'intestazione che era impostata. 

        ' Trasferiamo il cliente che era indicato. 
        ' ---------------------------------------- 
        inserisci1 = New OleDbCommand("SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & "", objConnection)
        cercaclienti = inserisci1.ExecuteReader
        cercaclienti.Read()
        Dim contaclienti As Object = cercaclienti(0)
        cercaclienti.Close()
        If contaclienti = 1 And CheckBox2.Checked = True Then

            inserisci1 = New OleDbCommand("SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & "", objConnection)
            ricevi = inserisci1.ExecuteReader
            ricevi.Read()
            ' Fornitori columns are read by index, not by name, so a change in that table's column
            ' order changes what is saved.
            fornitore = ricevi(1).ToString()
            clientecognome = ricevi(3).ToString()
            lemmanda = ricevi(2).ToString()
            ragagg = ricevi(8).ToString()
            cognomeagg = ricevi(9).ToString()
            nomeagg = ricevi(10).ToString()
            viaagg = ricevi(7).ToString()
            Nagg = ricevi(17).ToString()
            capagg = ricevi(4).ToString()
            Cittaagg = ricevi(31).ToString()
            statoagg = ricevi(11).ToString()
            fornitore = fornitore.Replace("'", "''")
            clientecognome = clientecognome.Replace("'", "''")
            lemmanda = lemmanda.Replace("'", "''")
            ragagg = ragagg.Replace("'", "''")
            cognomeagg = cognomeagg.Replace("'", "''")
            nomeagg = nomeagg.Replace("'", "''")
            viaagg = viaagg.Replace("'", "''")
            Nagg = Nagg.Replace("'", "''")
            capagg = capagg.Replace("'", "''")
            Cittaagg = Cittaagg.Replace("'", "''")
            statoagg = statoagg.Replace("'", "''")
            ricevi.Close()
            Dim radius As Object = ""

            ' Intestazione stores "R" when RadioButton1 is checked and "CN" in every other case.
            If RadioButton1.Checked = True Then
                radius = "R"
            Else
                radius = "CN"
            End If
            ' The SET list takes the variables by position, so column 8 ends up in Via, column 4
            ' in CF and column 31 in Provincia.
            inserisci1 = New OleDbCommand("UPDATE ClienteDDT SET RagSociale='" & fornitore & "',Cognome='" & clientecognome & "',Nome='" & lemmanda & "',Via='" & ragagg & "',N='" & cognomeagg & "',CAP='" & nomeagg & "',Città='" & viaagg & "',Piva='" & Nagg & "',CF='" & capagg & "',Stato='" & statoagg & "',Provincia='" & Cittaagg & "',Intestazione='" & radius & "' WHERE Fattura=" & num & "", objConnection)
            inserisci1 = inserisci1.ExecuteScalar
        Else
            MsgBox("IL DDT sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            ' raddoppio gli apici singoli  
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

            fornitore = TextBox20.Text
            clientecognome = TextBox19.Text
            lemmanda = TextBox21.Text
            ragagg = TextBox4.Text
            cognomeagg = TextBox5.Text
            nomeagg = TextBox7.Text
            viaagg = TextBox3.Text
            Nagg = TextBox8.Text
            capagg = TextBox9.Text
            Cittaagg = TextBox22.Text
            statoagg = TextBox18.Text
            Dim radius As Object = ""

            If RadioButton1.Checked = True Then
                radius = "R"
            Else
                radius = "CN"
            End If
            inserisci1 = New OleDbCommand("UPDATE ClienteDDT SET RagSociale='" & fornitore & "',Cognome='" & clientecognome & "',Nome='" & lemmanda & "',Via='" & ragagg & "',N='" & cognomeagg & "',CAP='" & nomeagg & "',Città='" & viaagg & "',Piva='" & Nagg & "',CF='" & capagg & "',Stato='" & statoagg & "',Provincia='" & Cittaagg & "',Intestazione='" & radius & "' WHERE Fattura=" & num & "", objConnection)
            inserisci1 = inserisci1.ExecuteScalar

            ' riduco gli apici singoli  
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

        ' Eliminazione dei dati modificati dalla tabella ContenutoDDT. 
        ' ------------------------------------------------------------ 
        eliminaprecedenti = New OleDbCommand("DELETE FROM ContenutoDDT WHERE Fattura=" & num & "", objConnection)
        eliminaprecedenti1 = eliminaprecedenti.ExecuteScalar

        ' Iserisco tutte le righe della griglia. 
        ' -------------------------------------- 
        For riga = 0 To DataGridView1.RowCount - 1

            ' Cell 2 is read twice: it is stored as Quantità via unagg? No: cell 0 goes to Un,
            ' cell 1 to Quantità, cell 3 to Descrizione, and cell 2 to CODICE, following the
            ' parameter order below.
            caratteri = DataGridView1.Rows(riga).Cells(3).Value
            codice101 = DataGridView1.Rows(riga).Cells(0).Value
            unagg = DataGridView1.Rows(riga).Cells(1).Value
            quantitàagg = DataGridView1.Rows(riga).Cells(2).Value
            prezzoagg = DataGridView1.Rows(riga).Cells(4).Value
            ivaagg = DataGridView1.Rows(riga).Cells(6).Value
            scontoagg = DataGridView1.Rows(riga).Cells(7).Value
            codiceagg = DataGridView1.Rows(riga).Cells(2).Value

            ' Maps the VAT label to a rate, so "20" gives 0.2. A label not listed here leaves iva
            ' at the previous row's value, or 0 on the first row.
            If ivaagg = "4" Then
                iva = 0.04
            End If
            If ivaagg = "10" Then
                iva = 0.1
            End If
            If ivaagg = "20" Then
                iva = 0.2
            End If
            If ivaagg = "Esente" Then
                iva = 0
            End If
            inserisci = New OleDbCommand("INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (?,?,?,?,?,?,?,?)", objConnection)
            inserisci.Parameters.AddWithValue("?", num)
            ' If(x, "") replaces an empty grid cell (Nothing) with an empty string so every
            ' placeholder gets a value.
            inserisci.Parameters.AddWithValue("?", If(caratteri, ""))
            inserisci.Parameters.AddWithValue("?", If(codice101, ""))
            inserisci.Parameters.AddWithValue("?", If(unagg, ""))
            inserisci.Parameters.AddWithValue("?", If(prezzoagg, ""))
            ' CStr formats the rate with the current culture, so 0.2 is stored as text using that
            ' culture's decimal separator.
            inserisci.Parameters.AddWithValue("?", CStr(iva))
            inserisci.Parameters.AddWithValue("?", If(scontoagg, ""))
            inserisci.Parameters.AddWithValue("?", If(codiceagg, ""))
            scrittura = inserisci.ExecuteScalar

        Next

        ' Aggiungiamo le notizie relative alla sezione seconda della fattura. 
        ' ------------------------------------------------------------------ 
        qecc = New OleDbCommand("SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & num & "'", objConnection)
        qecc2 = qecc.ExecuteReader
        qecc2.Read()
        qeccdoc = qecc2.Item(0)
        qecc2.Close()

        If qeccdoc > 0 Then
            ' anche se già esiste la sostituiamo con questa che è definitiva e non temporanea. 
            GoTo aggiornavecchia
        Else
            GoTo nuovaaggiunta
        End If

aggiornavecchia:
        ' Aggiorniamo le notizie della sezione 2 temporaneamente definite. 
        ' ---------------------------------------------------------------- 
        ecccampoa2 = TextBox23.Text 'veicolo
        eccanno = TextBox24.Text 'cod ven
        ecccampoa4 = TextBox25.Text 'magazzino
        ecccampoa3 = TextBox26.Text 'targa
        ' Only the date part of the picker is kept; the time of day is dropped.
        Dim dataecc As Date = DateTimePicker1.Value
        Dim datalunga As Date = dataecc.Date

        ' Builds month/day/year for the Access #...# literal. For example, day 5 of month 3
        ' becomes 3/5/ followed by the year, so month and day are not swapped.
        Dim datafinale As Object = datalunga.Month & "/" & datalunga.Day & "/" & datalunga.Year

        ecccampoa2 = ecccampoa2.ToString.Replace("'", "''")
        eccanno = eccanno.ToString.Replace("'", "''")
        ecccampoa4 = ecccampoa4.ToString.Replace("'", "''")
        ecccampoa3 = ecccampoa3.ToString.Replace("'", "''")

        aggiornaqecc = New OleDbCommand("UPDATE Table02 SET CampoA2='" & ecccampoa2 & "', CampoA3='" & ecccampoa3 & "', CampoA4='" & ecccampoa4 & "', CampoA5='" & eccanno & "', Data01=#" & datafinale & "# WHERE CampoA1='" & num & "'", objConnection)
        aggiornaqecc1 = aggiornaqecc.ExecuteScalar
        ' Jumps over the insert branch so that exactly one of update or insert runs before the log
        ' entry.
        GoTo fineesci

nuovaaggiunta:
        ' Aggiungiamo le notizie della sezione 2. 
        ' --------------------------------------- 
        ecccampoa2 = TextBox23.Text 'veicolo
        eccanno = TextBox24.Text 'cod ven
        ecccampoa4 = TextBox25.Text 'magazzino
        ecccampoa3 = TextBox26.Text 'targa
        Dim dataecc1 As Date = DateTimePicker1.Value
        Dim datalunga1 As Date = dataecc1.Date

        ' Same month/day/year ordering as in the update branch, because the value goes into a
        ' #...# date literal.
        Dim datafinale1 As Object = datalunga1.Month & "/" & datalunga1.Day & "/" & datalunga1.Year

        ecccampoa2 = ecccampoa2.ToString.Replace("'", "''")
        eccanno = eccanno.ToString.Replace("'", "''")
        ecccampoa4 = ecccampoa4.ToString.Replace("'", "''")
        ecccampoa3 = ecccampoa3.ToString.Replace("'", "''")

        aggiungiqecc = New OleDbCommand("INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES ('" & num & "','" & ecccampoa2 & "','" & ecccampoa3 & "','" & ecccampoa4 & "','" & eccanno & "',#" & datafinale1 & "#)", objConnection)
        aggiungiqecc1 = aggiungiqecc.ExecuteScalar

fineesci:

        ' Makes sure the connection is open before the log insert, whatever path led here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The operator name written to the log is taken from TextBox6 on the Principale form.
        Dim controllol As String = Principale.TextBox6.Text
        ' Date and time are pasted into the SQL text, while the message and the user go in as
        ' parameters. Hour and minute are not zero-padded, so 9:05 is stored as 9:5.
        creazione = New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);", objConnection)
        creazione.Parameters.AddWithValue("?", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        creazione.Parameters.AddWithValue("?", controllol)
        creazione1 = creazione.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        cercaclienti.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # # FINE Salva la fattura 

gestioneerrore:
        ' Err.Number is 0 after a normal run, so the message box and the log entry appear only
        ' when an error jumped here.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Dettaglio dell'errore inviato in append ad un file. 
            ' --------------------------------------------------- 
            Dim fileToAppend2 As String = System.Windows.Forms.Application.StartupPath & "\" & "Error.log"
            ' Each entry is one line appended to Error.log in the program's start-up folder. It
            ' holds day/month/year, the time, the error number and text, and this form's name.
            Dim descrizione2 As String = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(fileToAppend2, descrizione2)
            ' Closes the connection that the failed sequence may have left open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Accepts digits, backspace (8) and comma (44) only. For example, "12,50" can be typed but
        ' "12.50" cannot, because the dot is rejected.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Clears the "0,00" text on click so the user types a fresh amount instead of editing the
        ' placeholder.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Same filter as for TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Clears the "0,00" text on click, as for TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If

    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Same filter as for TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Clears the "0,00" text on click, as for TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If

    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Rejects every key, so the year can only be chosen from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' "Selezionare" is the prompt entry, so choosing it changes nothing.
        If ComboBox1.Text = "Selezionare" Then
            Exit Sub
        End If
        ' After a real year is chosen, ComboBox9 is enabled and riempimesi is called. ComboBox7 is
        ' then disabled and emptied, so a number from the previous year cannot stay selected,
        ' before cancellafattura runs.
        ComboBox9.Enabled = True
        riempimesi()
        ComboBox7.Enabled = False
        ComboBox7.Text = ""
        cancellafattura()
    End Sub

#End Region

End Class
