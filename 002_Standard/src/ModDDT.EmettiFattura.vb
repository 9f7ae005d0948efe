' Saves the edits made on this form to an existing DDT in the OleDb database, and shows a message
' and appends to Error.log if any step fails. emettifattura first finds the DDT's ID from the
' number, year and numbering combos. It then uses that ID as the key for each write up to Table02:
' the DDT row, its header copy in IntestazioneDDT, its customer copy in ClienteDDT, its line items
' in ContenutoDDT and its Table02 row. It ends by logging the change in Operazioni. The event
' handlers limit typing in the three amount boxes and the year combo, and reset the number
' selection when the year changes.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day written to the DDT's Giorno column. As a form field it keeps the value from the previous
    ''' save (0 at first) when TextBox1 is empty.
    ''' </summary>
    Private GIORNO As Integer
    ''' <summary>
    ''' Its text is saved as the DDT's Mese.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox15, TextBox16 and TextBox17 supply ST, SIN and SIM; their KeyPress handlers below
    ''' accept only digits, comma and backspace.
    ''' </summary>
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    'Procedura che registra le modifiche del DDT
    Private Sub emettifattura()
        Dim anno As Integer
        Dim ALI As Double
        Dim Cap, CF, Citta As String
        Dim objusc, objCommand, objCommand1, objusc10, objusc0, objusc3, objusc4 As OleDbCommand
        Dim cognome As String
        Dim Data As Date
        Dim objReader2, objReader8, objReader0 As OleDbDataReader
        Dim objDataAdapter4 As OleDbDataAdapter
        Dim giornoOggi As Integer
        Dim Logo As String
        Dim NumerazioneAnno As Integer
        Dim Nr, Nome2 As String
        Dim objReader7 As OleDbDataReader
        Dim Risp4 As Object
        Dim result, ID As Integer
        Dim objusc11, objusc9 As OleDbCommand
        Dim objDataAdapter7 As OleDbDataAdapter
        Dim PIva, Provincia As String
        Dim RagioneSociale As String = ""
        cognome = ""
        Nome2 = ""
        Dim Reg As String
        Dim objDataAdapter6, objDataAdapter0 As OleDbDataAdapter
        Dim sSQL, Stato, logopenazienda As String
        Dim Via As String = ""
        Nr = ""
        Cap = ""
        Citta = ""
        Stato = ""
        PIva = ""
        CF = ""
        Reg = ""
        Logo = ""
        Provincia = ""
        Dim riga As Integer
        ' Any error from here on jumps to GestioneErrore. A successful run also falls through into
        ' that label, so its reader and connection cleanup runs in both cases, while the message
        ' and log entry depend on Err.Number.
        On Error GoTo GestioneErrore
        objusc11 = New OleDbCommand

        ' objConnection is declared outside this method; it is opened only if closed and is closed
        ' again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objusc11.Connection = objConnection

        Data = Date.Now.Date
        giornoOggi = Data.Day
        NumerazioneAnno = Data.Month
        anno = Data.Year

        ' OleDb binds ? placeholders by position, not by name, so in this and every following
        ' command the order of the AddWithValue calls must match the order of the ? marks; the
        ' names passed are ignored.
        sSQL = "SELECT ID FROM DDT WHERE Numero=? AND Anno=? AND Numerazione=?"
        objCommand = New OleDbCommand(sSQL, objConnection)
        objCommand.Parameters.AddWithValue("Numero", ComboBox7.Text)
        objCommand.Parameters.AddWithValue("Anno", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("Numerazione", ComboBox10.Text)
        objReader8 = objCommand.ExecuteReader()
        ' If no DDT matches, Read returns False and reading Item(0) raises an error, so nothing is
        ' written and control goes to GestioneErrore. If several rows match, only the first ID is
        ' used.
        objReader8.Read()
        ID = objReader8.Item(0)
        objReader8.Close()

        If TextBox1.Text <> "" Then
            ' Assigning the text to an Integer converts it; non-numeric text raises an error and
            ' stops the save before any write.
            GIORNO = TextBox1.Text
        End If

        'FATTURA

        sSQL = "UPDATE DDT SET Numero=?,Giorno=" & GIORNO & ",Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=" & ID & ""
        ' Giorno and the ID are concatenated into the SQL; the other seven values are bound in the
        ' order Numero, Mese, Anno, Pagamento, ST, SIN, SIM.
        objusc = New OleDbCommand(sSQL, objConnection)
        objusc.Parameters.AddWithValue("Numero", ComboBox7.Text)
        objusc.Parameters.AddWithValue("Mese", ComboBox9.Text)
        objusc.Parameters.AddWithValue("Anno", ComboBox1.Text)
        objusc.Parameters.AddWithValue("Pagamento", ComboBox4.Text)
        objusc.Parameters.AddWithValue("ST", TextBox15.Text)
        objusc.Parameters.AddWithValue("SIN", TextBox16.Text)
        objusc.Parameters.AddWithValue("SIM", TextBox17.Text)
        objDataAdapter6 = objusc.ExecuteScalar()

        'Intestazione

        sSQL = "SELECT count(*) FROM DatiDDT"
        objCommand1 = New OleDbCommand(sSQL, objConnection)
        objReader2 = objCommand1.ExecuteReader()
        objReader2.Read()
        Risp4 = objReader2.Item(0)
        objReader2.Close()

        ' The company data is copied only when DatiDDT holds exactly one row. With zero or several
        ' rows the fields keep their empty strings, and IntestazioneDDT is overwritten with
        ' blanks.
        If Risp4 = 1 Then
            Dim objCommand3 As OleDbCommand
            Dim objReader As OleDbDataReader

            sSQL = "SELECT * FROM DatiDDT"
            objCommand3 = New OleDbCommand(sSQL, objConnection)
            objReader = objCommand3.ExecuteReader()
            objReader.Read()

            ' Columns are read by position: index 0 is skipped, and indexes 1 to 10 feed, in
            ' order, Nome, Via, N, CAP, Citta, Stato, Piva, CF, Reg and Logo of IntestazioneDDT.
            Nome2 = objReader.Item(1).ToString()
            Via = objReader.Item(2).ToString()
            Nr = objReader.Item(3).ToString()
            Cap = objReader.Item(4).ToString()
            Citta = objReader.Item(5).ToString()
            Stato = objReader.Item(6).ToString()
            PIva = objReader.Item(7).ToString()
            CF = objReader.Item(8).ToString()
            Reg = objReader.Item(9).ToString()
            Logo = objReader.Item(10).ToString()

            objReader.Close()
        End If

        'Aggiornamento intestazione DDT
        sSQL = "UPDATE IntestazioneDDT SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=" & ID & ""
        ' Only existing IntestazioneDDT rows whose Fattura equals the ID are changed; no row is
        ' inserted when none exists.
        objusc0 = New OleDbCommand(sSQL, objConnection)
        objusc0.Parameters.AddWithValue("Nome", Nome2)
        objusc0.Parameters.AddWithValue("Via", Via)
        objusc0.Parameters.AddWithValue("N", Nr)
        objusc0.Parameters.AddWithValue("CAP", Cap)
        objusc0.Parameters.AddWithValue("Citta", Citta)
        objusc0.Parameters.AddWithValue("Stato", Stato)
        objusc0.Parameters.AddWithValue("Piva", PIva)
        objusc0.Parameters.AddWithValue("CF", CF)
        objusc0.Parameters.AddWithValue("Reg", Reg)
        objusc0.Parameters.AddWithValue("Logo", Logo)
        objDataAdapter0 = objusc0.ExecuteScalar()

        'CLIENTE
        sSQL = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        ' The customer ID comes from CLIENTE at the position selected in ComboBox8.
        objusc4 = New OleDbCommand(sSQL, objConnection)
        objReader7 = objusc4.ExecuteReader()
        objReader7.Read()

        ' Stored customer data is used only when exactly one Fornitori row has that ID and
        ' CheckBox2 is ticked; otherwise the Else branch saves what the text boxes show.
        ' objReader7 stays open here and is closed only in the cleanup at GestioneErrore.
        If objReader7.Item(0) = 1 And CheckBox2.Checked = True Then
            Dim objCommand5, objusc5 As OleDbCommand
            Dim objReader5 As OleDbDataReader
            Dim pc
            Dim objDataAdapter5 As OleDbDataAdapter

            sSQL = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objCommand5 = New OleDbCommand(sSQL, objConnection)
            objReader5 = objCommand5.ExecuteReader()
            objReader5.Read()

            ' Fornitori columns are read by fixed index and out of order (for example Citta from
            ' 7, CF from 4, Provincia from 31), so a change in that table's column order would
            ' shift these values.
            RagioneSociale = objReader5.Item(1).ToString()
            cognome = objReader5.Item(2).ToString()
            Nome2 = objReader5.Item(3).ToString()
            Via = objReader5.Item(8).ToString()
            Nr = objReader5.Item(9).ToString()
            Cap = objReader5.Item(10).ToString()
            Citta = objReader5.Item(7).ToString()
            PIva = objReader5.Item(17).ToString()
            CF = objReader5.Item(4).ToString()
            Provincia = objReader5.Item(31).ToString()
            Stato = objReader5.Item(11).ToString()

            objReader5.Close()

            pc = ""
            ' Intestazione is stored as R when RadioButton1 is checked and as CN otherwise.
            If RadioButton1.Checked = True Then
                pc = "R"
            Else
                pc = "CN"
            End If

            'aggiornamento cliente in DDT
            sSQL = "UPDATE ClienteDDT SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=" & ID
            objusc5 = New OleDbCommand(sSQL, objConnection)
            objusc5.Parameters.AddWithValue("RagSociale", RagioneSociale)
            objusc5.Parameters.AddWithValue("Cognome", cognome)
            objusc5.Parameters.AddWithValue("Nome", Nome2)
            objusc5.Parameters.AddWithValue("Via", Via)
            objusc5.Parameters.AddWithValue("N", Nr)
            objusc5.Parameters.AddWithValue("CAP", Cap)
            objusc5.Parameters.AddWithValue("Citta", Citta)
            objusc5.Parameters.AddWithValue("Piva", PIva)
            objusc5.Parameters.AddWithValue("CF", CF)
            objusc5.Parameters.AddWithValue("Stato", Stato)
            objusc5.Parameters.AddWithValue("Provincia", Provincia)
            objusc5.Parameters.AddWithValue("Intestazione", pc)
            objDataAdapter5 = objusc5.ExecuteScalar()

        Else
            Dim objusc6 As OleDbCommand
            Dim objDataAdapter8 As OleDbDataAdapter
            Dim pc

            ' The warning appears before the values are read, on every save that does not use the
            ' stored customer, including saves where CheckBox2 is simply unticked.
            MsgBox("IL DDT sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            ' The text boxes fill the same ClienteDDT columns as the Fornitori branch: TextBox20
            ' for RagSociale, TextBox19 for Cognome, TextBox21 for Nome, and so on down to
            ' TextBox18 for Stato.
            RagioneSociale = TextBox20.Text
            cognome = TextBox19.Text
            Nome2 = TextBox21.Text
            Via = TextBox4.Text
            Nr = TextBox5.Text
            Cap = TextBox7.Text
            Citta = TextBox3.Text
            PIva = TextBox8.Text
            CF = TextBox9.Text
            Provincia = TextBox22.Text
            Stato = TextBox18.Text

            pc = ""
            If RadioButton1.Checked = True Then
                pc = "R"
            Else
                pc = "CN"
            End If

            'aggiornamento cliente in DDT
            sSQL = "UPDATE ClienteDDT SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=" & ID
            objusc6 = New OleDbCommand(sSQL, objConnection)
            objusc6.Parameters.AddWithValue("RagSociale", RagioneSociale)
            objusc6.Parameters.AddWithValue("Cognome", cognome)
            objusc6.Parameters.AddWithValue("Nome", Nome2)
            objusc6.Parameters.AddWithValue("Via", Via)
            objusc6.Parameters.AddWithValue("N", Nr)
            objusc6.Parameters.AddWithValue("CAP", Cap)
            objusc6.Parameters.AddWithValue("Citta", Citta)
            objusc6.Parameters.AddWithValue("Piva", PIva)
            objusc6.Parameters.AddWithValue("CF", CF)
            objusc6.Parameters.AddWithValue("Stato", Stato)
            objusc6.Parameters.AddWithValue("Provincia", Provincia)
            objusc6.Parameters.AddWithValue("Intestazione", pc)
            objDataAdapter8 = objusc6.ExecuteScalar()

        End If

        'Cancellazione del contenuto eventualmente presente nel DDT
        sSQL = "DELETE FROM ContenutoDDT WHERE Fattura=" & ID & ""
        ' All existing line items for this DDT are deleted and then rewritten from the grid, so
        ' rows removed from the grid also disappear from ContenutoDDT. With an empty grid the loop
        ' does not run and the DDT is left with no lines.
        objusc3 = New OleDbCommand(sSQL, objConnection)
        objDataAdapter4 = objusc3.ExecuteScalar()

        For riga = 0 To DataGridView1.RowCount() - 1
            Dim desc1 As String
            Dim Un As String
            Dim Coo As String
            Dim Quant As String
            Dim Prez As String
            Dim Codice As String
            Dim ALIQUOTA As String
            Dim COD2 As String
            Dim objusc1 As OleDbCommand
            Dim objDataAdapter3 As OleDbDataAdapter

            ' Cell values are taken by column index. A cell without a value yields Nothing, which
            ' the If(x, "") calls below turn into an empty string.
            desc1 = DataGridView1.Rows(riga).Cells(3).Value
            Codice = DataGridView1.Rows(riga).Cells(0).Value
            Un = DataGridView1.Rows(riga).Cells(1).Value
            Coo = DataGridView1.Rows(riga).Cells(2).Value
            Quant = DataGridView1.Rows(riga).Cells(4).Value
            Prez = DataGridView1.Rows(riga).Cells(6).Value
            ALIQUOTA = DataGridView1.Rows(riga).Cells(7).Value
            COD2 = DataGridView1.Rows(riga).Cells(2).Value

            ' ALI is declared outside the loop and reset for each row. A value other than "4",
            ' "10", "20" or "Esente" gives 0. For example, "10" gives 0.1.
            ALI = 0.0
            If Prez = "4" Then
                ALI = 0.04
            End If
            If Prez = "10" Then
                ALI = 0.1
            End If
            If Prez = "20" Then
                ALI = 0.2
            End If
            If Prez = "Esente" Then
                ALI = 0.0
            End If

            sSQL = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (" & ID & ",?,?,?,?,?,?,?)"
            objusc1 = New OleDbCommand(sSQL, objConnection)
            ' Values bind by position, so each one goes into the column listed at the same place
            ' in the INSERT: desc1 to Descrizione, Codice to Un, Un to Quantità, Quant to
            ' PrezzoUni, ALI to AliquotaIVA, ALIQUOTA to Sconto and COD2 to CODICE.
            objusc1.Parameters.AddWithValue("Descrizione", If(desc1, ""))
            objusc1.Parameters.AddWithValue("Un", If(Codice, ""))
            objusc1.Parameters.AddWithValue("Quantita", If(Un, ""))
            objusc1.Parameters.AddWithValue("PrezzoUni", If(Quant, ""))
            ' CStr formats ALI with the current culture, so 0.1 is stored as text such as "0,1"
            ' under an Italian locale.
            objusc1.Parameters.AddWithValue("AliquotaIVA", CStr(ALI))
            objusc1.Parameters.AddWithValue("Sconto", If(ALIQUOTA, ""))
            objusc1.Parameters.AddWithValue("CODICE", If(COD2, ""))
            objDataAdapter3 = objusc1.ExecuteScalar()
        Next

        ' count(CampoA2) counts only rows for this ID whose CampoA2 is not null. A result above 0
        ' updates those rows; 0 inserts a new one. The ID is compared as quoted text.
        sSQL = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & ID & "'"
        objusc10 = New OleDbCommand(sSQL, objConnection)
        objReader0 = objusc10.ExecuteReader()
        objReader0.Read()
        result = objReader0.Item(0)
        objReader0.Close()

        If result > 0 Then
            Dim Campo1, Campo3, Campo4, Campo5 As String
            Dim DataS As Date
            Dim objusc2 As OleDbCommand
            Dim objDataAdapter2 As OleDbDataAdapter

            Campo1 = TextBox23.Text
            Campo3 = TextBox24.Text
            Campo4 = TextBox25.Text
            Campo5 = TextBox26.Text
            DataS = DateTimePicker1.Value.Date

            ' TextBox23 goes to CampoA2, TextBox26 to CampoA3, TextBox25 to CampoA4 and TextBox24
            ' to CampoA5, and the picker's date without its time goes to Data01. The Else branch
            ' uses the same mapping.
            sSQL = "UPDATE Table02 SET CampoA2=?, CampoA3=?, CampoA4=?, CampoA5=?, Data01=? WHERE CampoA1='" & ID & "'"
            objusc2 = New OleDbCommand(sSQL, objConnection)
            objusc2.Parameters.AddWithValue("CampoA2", Campo1)
            objusc2.Parameters.AddWithValue("CampoA3", Campo5)
            objusc2.Parameters.AddWithValue("CampoA4", Campo4)
            objusc2.Parameters.AddWithValue("CampoA5", Campo3)
            objusc2.Parameters.AddWithValue("Data01", DataS)
            objDataAdapter2 = objusc2.ExecuteScalar()

        Else
            Dim Campo1, Campo3, Campo4, Campo5 As String
            Dim DataS As Date
            Dim objusc7 As OleDbCommand
            Dim objDataAdapter9 As OleDbDataAdapter

            Campo1 = TextBox23.Text
            Campo3 = TextBox24.Text
            Campo4 = TextBox25.Text
            Campo5 = TextBox26.Text
            DataS = DateTimePicker1.Value.Date

            sSQL = "INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES ('" & ID & "',?,?,?,?,?)"
            objusc7 = New OleDbCommand(sSQL, objConnection)
            objusc7.Parameters.AddWithValue("CampoA2", Campo1)
            objusc7.Parameters.AddWithValue("CampoA3", Campo5)
            objusc7.Parameters.AddWithValue("CampoA4", Campo4)
            objusc7.Parameters.AddWithValue("CampoA5", Campo3)
            objusc7.Parameters.AddWithValue("Data01", DataS)
            objDataAdapter9 = objusc7.ExecuteScalar()

        End If

        ' The connection is reopened if it was closed during the writes, so the log entry can
        ' still be written.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The user recorded in Operazioni is read from TextBox6 of the Principale form.
        logopenazienda = Principale.TextBox6.Text
        'Una volta che è stato registrato il DDT si registra l'operazione all'interno del file.
        sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        objusc9 = New OleDbCommand(sSQL, objConnection)
        objusc9.Parameters.AddWithValue("Data", CStr(Now.Date))
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5"; the date is the short
        ' date string of the current culture.
        objusc9.Parameters.AddWithValue("Ora", Now.Hour & ":" & Now.Minute)
        objusc9.Parameters.AddWithValue("Testo", "Modificato il DDT N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        objusc9.Parameters.AddWithValue("Utente", logopenazienda)
        objDataAdapter7 = objusc9.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

GestioneErrore:
        ' Only objReader8 and objReader7 are closed here. On the normal path objReader7 is not
        ' closed anywhere else.
        If objReader8 IsNot Nothing AndAlso Not objReader8.IsClosed Then objReader8.Close()
        If objReader7 IsNot Nothing AndAlso Not objReader7.IsClosed Then objReader7.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Err.Number is 0 after a run with no error, so the message and log entry appear only on
        ' failure. The line is appended to Error.log in the application folder, with
        ' day/month/year and hour:minute written unpadded.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String
            percorso = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Return
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' IsNumeric on the typed character accepts digits; code 8 is backspace and 44 is the comma
        ' used in amounts such as "0,00". Setting Handled swallows any other key.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" default so a new amount can be typed; any other text is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15_KeyPress.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15_KeyPress.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Every key is ignored, so the year can be changed only by picking it from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' "Selezionare" is the placeholder entry; choosing it leaves the form unchanged.
        If ComboBox1.Text = "Selezionare" Then
            Exit Sub
        End If
        ' A new year enables ComboBox9 and clears and disables ComboBox7 before riempimesi and
        ' cancellafattura run, so no number chosen for the previous year stays selected.
        ComboBox9.Enabled = True
        Call riempimesi()
        ComboBox7.Enabled = False
        ComboBox7.Text = ""
        Call cancellafattura()
    End Sub

End Class
