' Edits a saved quote (preventivo) from this form and writes the changes back through the shared
' OleDb connection objConnection. Each handler opens that connection if it is closed and closes it
' when done. Choosing a material code copies two of its fields into the form. Button6 runs
' emettifattura, which finds the quote's ID and then rewrites, in order, the header, issuer block,
' client block, line items, note and an Operazioni log row. The remaining handlers limit the
' amount boxes to comma decimals and drive the year, month and number combos; errors are shown and
' appended to Error.log.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the Materiale row whose CodInterno equals the chosen code and copies its second and
    ''' fourth columns (indexes 1 and 3) into TextBox11 and TextBox12. If no row matches, Read
    ''' returns False, reading Riga(1) raises an error, and control jumps to gestore.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo gestore

        Dim str_sql As String
        ' Opens the connection only when it is closed, so a connection already open is reused; it
        ' is closed again after the reader.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Codice As String
        Codice = ComboBox5.Text
        ' Doubles apostrophes because the code goes inside a quoted SQL literal, so O'Neil is sent
        ' as O''Neil and matches the stored O'Neil.
        Codice = Codice.Replace("'", "''")
        str_sql = "SELECT * FROM Materiale WHERE CodInterno='" & Codice & "'"
        Dim oCmd As OleDbCommand = New OleDbCommand(str_sql, objConnection)
        Dim Riga As OleDbDataReader = oCmd.ExecuteReader()
        Riga.Read()
        TextBox11.Text = Riga(1).ToString()
        TextBox12.Text = Riga(3).ToString()
        Riga.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
gestore:
        ' Reached only through On Error, because the normal path leaves with Exit Sub. Appends one
        ' line per error to Error.log in the program folder; hour and minute are not zero-padded,
        ' so 9:07 is written as 9:7.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(NomeFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' emettifattura catches its own errors and returns normally, so the confirmation appears
    ''' whether or not every step of the save completed.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Preventivo modificato")
    End Sub
    ''' <summary>
    ''' The quote ID found first (Cod) keys every later statement, so that lookup must run before
    ''' anything else. The client block and the line items are replaced outright: line items are
    ''' deleted and inserted again from the grid.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo gestore

        Dim str_sql As String
        Dim GiornoOggi As Integer, Mese As Integer, Anno As Integer
        Dim Cod As Integer
        Dim Prezzo As Double
        Dim vettore As String, vettore2 As String, vettore3 As String, vettore4 As String
        Dim vettore5 As String, vettore6 As String, vettore7 As String, vettore8 As String, vettore9 As String
        Dim oCmd2 As OleDbCommand
        Dim oCmd3 As OleDbCommand
        Dim oCmd4 As OleDbCommand
        Dim Riga2 As OleDbDataReader
        Dim Riga1 As OleDbDataReader
        Dim Riga3 As OleDbDataReader
        Dim oCmd5 As OleDbCommand
        Dim Righe As OleDbDataReader
        Dim RS_Anagrafica As OleDbDataReader
        Dim daCliente As OleDbDataAdapter
        Dim I As Integer
        Dim Contatore As Object
        Dim oCmd As OleDbCommand
        Dim RagSociale As String = "", Cognome As String = ""
        Dim Nome As String = "", Via As String = "", N As String = ""
        Dim Cap As String = "", Citta As String = "", Stato As String = ""
        Dim Provincia As String = "", Intestazione As String = "", PIVA As String = "", CF As String = ""
        Dim OBJcmD2 As OleDbDataAdapter
        Dim logo As String = ""
        oCmd = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        oCmd.Connection = objConnection

        Dim da As OleDbDataAdapter
        Dim Strsql As String
        Dim data As Date = Date.Now
        GiornoOggi = data.Date.Day
        Mese = data.Month
        Anno = data.Year
        ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls must
        ' follow the placeholder order: Numero from ComboBox7, then Anno from ComboBox1.
        strsql = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"
        oCmd2 = New OleDbCommand(strsql, objConnection)
        oCmd2.Parameters.AddWithValue("?", ComboBox7.Text)
        oCmd2.Parameters.AddWithValue("?", ComboBox1.Text)
        Riga2 = oCmd2.ExecuteReader()
        Riga2.Read()
        ' If no quote has this number and year, Read returns False and this read raises an error,
        ' so gestore runs before any table is changed.
        Cod = Riga2(0)
        Riga2.Close()

        ' Pagamento is concatenated as a literal, so ComboBox4's text is escaped in place and set
        ' back once the UPDATE has run. Between those two points the control shows the doubled
        ' apostrophes.
        ComboBox4.Text = ComboBox4.Text.Replace("'", "''")
        ' GIORNO is changed only when TextBox1 has text; otherwise it keeps the value it already
        ' holds. Non-numeric text makes CInt raise an error that goes to gestore.
        If TextBox1.Text <> "" Then
            GIORNO = CInt(textbox1.text)
        End If
        ' Giorno, Pagamento and ID are concatenated into the text. The six placeholders are, in
        ' order, Numero, Mese, Anno, ST, SIN and SIM, filled from ComboBox7, ComboBox9, ComboBox1
        ' and TextBox15 to TextBox17.
        str_sql = "UPDATE Preventivi SET Numero=?,Giorno=" & GIORNO & ",Mese=?,Anno=?,Pagamento='" & (ComboBox4.Text) & "',ST=?,SIN=?,SIM=? WHERE ID=" & Cod & ""

        oCmd = New OleDbCommand(str_sql, objConnection)
        oCmd.Parameters.AddWithValue("?", ComboBox7.Text)
        oCmd.Parameters.AddWithValue("?", ComboBox9.Text)
        oCmd.Parameters.AddWithValue("?", ComboBox1.Text)
        oCmd.Parameters.AddWithValue("?", TextBox15.Text)
        oCmd.Parameters.AddWithValue("?", TextBox16.Text)
        oCmd.Parameters.AddWithValue("?", TextBox17.Text)
        ' ExecuteScalar is what runs the UPDATE here; the same pattern executes each later UPDATE,
        ' DELETE and INSERT.
        da = CType(oCmd.ExecuteScalar(), OleDbDataAdapter)

        ComboBox4.Text = ComboBox4.Text.Replace("''", "'")

        ' Issuer data is copied only when Datipreventivi holds exactly one row. With any other
        ' count, the variables keep their initial empty strings, and the UPDATE below writes empty
        ' values to IntestazionePreventivi.
        str_sql = "SELECT count(*) FROM Datipreventivi"
        oCmd3 = New OleDbCommand(str_sql, objConnection)
        Riga1 = oCmd3.ExecuteReader()
        Riga1.Read()
        Contatore = Riga1(0)
        Riga1.Close()
        If Contatore = 1 Then
            str_sql = "SELECT * FROM Datipreventivi"
            oCmd4 = New OleDbCommand(str_sql, objConnection)
            Riga3 = oCmd4.ExecuteReader()
            Riga3.Read()
            ' Columns are read by position, so indexes 1 to 10 must match the table's column
            ' order. VB names ignore case, so nome, via, n and the rest are the same variables
            ' later filled with client data. That is why the issuer UPDATE has to run first.
            nome = Riga3(1).ToString
            via = Riga3(2).ToString
            n = Riga3(3).ToString
            cap = Riga3(4).ToString
            citta = Riga3(5).ToString
            stato = Riga3(6).ToString
            piva = Riga3(7).ToString
            cf = Riga3(8).ToString
            intestazione = Riga3(9).ToString
            logo = Riga3(10).ToString
            nome = nome.Replace("'", "''")
            via = via.Replace("'", "''")
            n = n.Replace("'", "''")
            cap = cap.Replace("'", "''")
            citta = citta.Replace("'", "''")
            stato = stato.Replace("'", "''")
            piva = piva.Replace("'", "''")
            cf = cf.Replace("'", "''")
            intestazione = intestazione.Replace("'", "''")
            logo = logo.Replace("'", "''")
            Riga3.Close()
        End If
        str_sql = "UPDATE IntestazionePreventivi SET Nome='" & nome & "',Via='" & via & "',N='" & n & "',CAP='" & cap & "',Citta='" & citta _
        & "',Stato='" & stato & "',Piva='" & piva & "',CF='" & cf & "',Reg='" _
        & intestazione & "',Logo='" & logo & "' WHERE Fattura=" & Cod & ""
        oCmd5 = New OleDbCommand(str_sql, objConnection)
        daCliente = CType(oCmd5.ExecuteScalar(), OleDbDataAdapter)
        ' The Anagrafica ID comes from CLIENTE at ComboBox8's selected index. RS_Anagrafica stays
        ' open until near the end of the method.
        str_sql = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        oCmd5 = New OleDbCommand(str_sql, objConnection)
        RS_Anagrafica = oCmd5.ExecuteReader()
        RS_Anagrafica.Read()
        ' Client data comes from Anagrafica only when exactly one record has that ID and CheckBox4
        ' is checked. Otherwise the user is warned and the values shown in the form are used.
        If (RS_Anagrafica(0) = 1) And CheckBox4.Checked = True Then
            str_sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            oCmd5 = New OleDbCommand(str_sql, objConnection)
            Righe = oCmd5.ExecuteReader()
            Righe.Read()
            ' Positional reads: for example, PIVA is column 17 and Provincia column 31, so a
            ' change in Anagrafica's column order would put data in the wrong fields.
            RagSociale = Righe(1).ToString
            Cognome = Righe(3).ToString
            Nome = Righe(2).ToString
            Via = Righe(8).ToString
            N = Righe(9).ToString
            Cap = Righe(10).ToString
            Citta = Righe(7).ToString
            PIVA = Righe(17).ToString
            CF = Righe(4).ToString
            Provincia = Righe(31).ToString
            Stato = Righe(11).ToString
            RagSociale = RagSociale.Replace("'", "''")
            Cognome = Cognome.Replace("'", "''")
            Nome = Nome.Replace("'", "''")
            Via = Via.Replace("'", "''")
            N = N.Replace("'", "''")
            Cap = Cap.Replace("'", "''")
            Citta = Citta.Replace("'", "''")
            PIVA = PIVA.Replace("'", "''")
            CF = CF.Replace("'", "''")
            Provincia = Provincia.Replace("'", "''")
            Stato = Stato.Replace("'", "''")
            Righe.Close()
            Intestazione = ""
            ' The Intestazione code is "R" when RadioButton1 is checked and "CN" otherwise; both
            ' branches store it the same way.
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else : Intestazione = "CN"
            End If
            str_sql = "UPDATE ClientePreventivo SET RagSociale='" & RagSociale & "',Cognome='" & Cognome & "',Nome='" & Nome & "',Via='" & Via & "',N='" & N & "',CAP='" & Cap & "',Città='" & Citta & "',Piva='" & PIVA & "',CF='" & CF & "',Stato='" & Stato & "',Provincia='" & Provincia & "',Intestazione='" & Intestazione & "' WHERE Fattura=" & Cod
            oCmd5 = New OleDbCommand(str_sql, objConnection)
            daCliente = CType(oCmd5.ExecuteScalar(), OleDbDataAdapter)
        Else
            MsgBox("Il preventivo sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ' The text boxes are escaped in place so their values can go into the literal, then
            ' set back after the UPDATE. For example, D'Amico shows as D''Amico only while the
            ' statement runs.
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
            RagSociale = TextBox20.Text
            Cognome = TextBox19.Text
            Nome = TextBox21.Text
            Via = TextBox4.Text
            N = TextBox5.Text
            Cap = TextBox7.Text
            Citta = TextBox3.Text
            PIVA = TextBox8.Text
            CF = TextBox9.Text
            Provincia = TextBox22.Text
            Stato = TextBox18.Text
            Intestazione = ""
            If RadioButton1.Checked = True Then
                Intestazione = "R"
            Else : Intestazione = "CN"
            End If
            str_sql = "UPDATE ClientePreventivo SET RagSociale='" & RagSociale & "',Cognome='" & Cognome & "',Nome='" & Nome & "',Via='" & Via & "',N='" & N & "',CAP='" & Cap & "',Città='" & Citta & "',Piva='" & PIVA & "',CF='" & CF & "',Stato='" & Stato & "',Provincia='" & Provincia & "',Intestazione='" & Intestazione & "' WHERE Fattura=" & Cod
            oCmd5 = New OleDbCommand(str_sql, objConnection)
            daCliente = CType(oCmd5.ExecuteScalar(), OleDbDataAdapter)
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

        ' Removing every existing line first makes the grid the full new content of the quote.
        ' Rows deleted in the grid therefore disappear from the table.
        Str_sql = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & Cod & ""
        oCmd5 = New OleDbCommand(Str_sql, objConnection)
        daCliente = CType(oCmd5.ExecuteScalar(), OleDbDataAdapter)

        For I = 0 To DataGridView1.RowCount - 1

            ' Grid column to table field: 3 to Descrizione, 0 to Un, 1 to Quantità, 4 to
            ' PrezzoUni, 7 to Sconto, 2 to CODICE, and 9 to Prez3.
            vettore2 = DataGridView1.Rows(I).Cells(3).Value()

            vettore4 = DataGridView1.Rows(I).Cells(0).Value()
            vettore = DataGridView1.Rows(I).Cells(1).Value()
            vettore3 = DataGridView1.Rows(I).Cells(2).Value()

            vettore5 = DataGridView1.Rows(I).Cells(4).Value()
            vettore6 = DataGridView1.Rows(I).Cells(9).Value()
            vettore7 = DataGridView1.Rows(I).Cells(6).Value()
            vettore8 = DataGridView1.Rows(I).Cells(7).Value()
            vettore9 = DataGridView1.Rows(I).Cells(2).Value()

            ' Here and for vettore4, a cell with no value leaves the variable Nothing, and calling
            ' .Replace on it raises an error that goes to gestore.
            vettore2 = vettore2.Replace("'", "''")
            ' Column 6 is divided by 100 before it is stored in AliquotaIVA, so 22 becomes 0.22.
            ' The Double is turned into text with the current culture's decimal separator.
            Prezzo = DataGridView1.Rows(I).Cells(6).Value() / 100
            vettore4 = vettore4.Replace("'", "''")
            vettore = Replace(vettore, "'", "''")
            vettore5 = Replace(vettore5, "'", "''")
            vettore8 = Replace(vettore8, "'", "''")
            vettore9 = Replace(vettore9, "'", "''")
            vettore6 = Replace(vettore6, "'", "''")


            strsql = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & Cod & ",'" & vettore2 & "','" & vettore4 & "','" & vettore & "','" & vettore5 & "','" & prezzo & "','" & vettore8 & "','" & vettore9 & "','" & vettore6 & "')"

            oCmd5 = New OleDbCommand(strsql, objConnection)
            OBJcmD2 = CType(oCmd5.ExecuteScalar(), OleDbDataAdapter)


        Next

        ''''''' TABLE 01 IL CAMPO A6 E' LA NOTA AGGIUNTIVA AL PREVENTIVO'''''''''
        '''controllo se ce gia il valore nallo stesso nums preventivo e aggido la nota al preventivo
        Str_sql = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & Cod & "'"
        ' CampoA5 is compared with Cod as quoted text, so for quote ID 57 the note row is matched
        ' on '57'. The count decides whether TextBox23's note updates the existing row or is
        ' inserted as a new one.
        Dim Cmd As OleDbCommand
        Dim Rg As OleDbDataReader
        Dim esiste As Integer
        Cmd = New OleDbCommand(Str_sql, objConnection)
        Rg = Cmd.ExecuteReader()
        Rg.Read()
        esiste = CInt(Rg.Item(0))
        Rg.Close()
        If esiste > 0 Then
            Dim nota As String
            nota = TextBox23.Text
            nota = nota.Replace("'", "''")
            Str_sql = "UPDATE Table01 SET CampoA6='" & nota & "' WHERE CampoA5='" & Cod & "'"
            Dim CMMD As OleDbCommand
            CMMD = New OleDbCommand(Str_sql, objConnection)
            Dim dadadaadaadss As OleDbDataAdapter
            dadadaadaadss = CType(CMMD.ExecuteScalar(), OleDbDataAdapter)
        Else
            Dim nota2 As String
            nota2 = TextBox23.Text
            nota2 = nota2.ToString.Replace("'", "''")
            Str_sql = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES ('" & Cod & "','" & nota2 & "')"
            Dim CMMD As OleDbCommand
            CMMD = New OleDbCommand(Str_sql, objConnection)
            Dim dadadaadaadss As OleDbDataAdapter
            dadadaadaadss = CType(CMMD.ExecuteScalar(), OleDbDataAdapter)

        End If

        ' Makes sure the connection is open before the log insert, whatever state the earlier
        ' steps left it in.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Operatore As String
        ' The operator name is read from TextBox6 on the Principale form and escaped for the
        ' literal.
        Operatore = Principale.TextBox6.Text
        Operatore = Operatore.Replace("'", "''")

        ' Logs the change. Data is Now.Date turned into text by the current culture, Ora is the
        ' unpadded hour:minute, and Testo records the quote number and year.
        Strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificato il Preventivo N°" & ComboBox7.Text.Replace("'", "''") & " del " & ComboBox1.Text.Replace("'", "''") & "','" & Operatore & "');"

        oCmd = New OleDbCommand(strsql, objConnection)
        da = CType(oCmd.ExecuteScalar(), OleDbDataAdapter)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        ' RS_Anagrafica was left open after its count was read, so it is closed only here, after
        ' all other statements have run.
        RS_Anagrafica.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' A successful run falls through to this label with Err.Number at 0, so the handler body is
' skipped.
gestore:
        If Err.Number <> 0 Then
            ' Closes the shared connection first, so it is not left open after a failure part way
            ' through the save.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(NomeFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Accepts digits, backspace (8) and comma (44) and suppresses every other key, so decimals are
    ''' typed with a comma, as in the 0,00 default.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) _
               And Asc(e.KeyChar) <> 8 _
               And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clicking clears only the exact 0,00 placeholder so the user can type at once; any other
    ''' value is kept.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) _
               And Asc(e.KeyChar) <> 8 _
               And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the 0,00 placeholder on click, as for TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) _
               And Asc(e.KeyChar) <> 8 _
               And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the 0,00 placeholder on click, as for TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Marking every key as handled stops typing, so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Ignores the Selezionare prompt. For a real year, it enables ComboBox9 and calls riempimesi.
    ''' It then disables and empties ComboBox7 before calling cancellafattura.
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


End Class
