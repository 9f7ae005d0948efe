' Event handlers for a form that edits an existing invoice in an OleDb database: one fills
' material details when a code is picked, one saves every part of the invoice, and two keep the
' numeric boxes to digits, comma and backspace. Both database handlers share the class-level
' objConnection, opening it only when it is closed and closing it when they finish. Saving runs
' through Button6_Click, which calls emettifattura, then optionally syncs the invoice online,
' refreshes the numbering form and closes this form. Runtime errors are caught with On Error GoTo,
' shown to the user and appended to Error.log in the application's startup folder.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the Materiale row whose CodInterno equals ComboBox5's text, then copies its second
    ''' column into TextBox11 and its fourth into TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo si
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Quantità As Integer
        Dim PrezzoUni As Single
        Dim CodInterno As String
        CodInterno = ComboBox5.Text
        ' Single quotes are doubled so the code can sit inside the quoted SQL literal; for example
        ' AB'1 becomes AB''1.
        CodInterno = CodInterno.Replace("'", "''")
        Dim sqlread As String = "SELECT * FROM Materiale WHERE CodInterno='" & CodInterno & "'"
        Dim cmdread As New OleDbCommand(sqlread, objConnection)
        Dim REread As OleDbDataReader = cmdread.ExecuteReader
        ' The result of Read is not checked, so an unknown code makes the Item call below throw,
        ' and control moves to the si handler with both text boxes left unchanged.
        REread.Read()
        TextBox11.Text = REread.Item(1).ToString
        TextBox12.Text = REread.Item(3).ToString
        REread.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Reached only through On Error, because the normal path leaves at Exit Sub just above.
si: Dim NomeForm As String = ""
        Dim NumeroErrore As String = ""
        If Err.Number <> 0 Then
            ' REread is still Nothing when the failure happens before ExecuteReader returns, such
            ' as while opening the connection.
            If REread IsNot Nothing Then REread.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Dim newArray() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(newArray))
            Dim written As String = Application.StartupPath & "\Error.log"
            ' Log fields are not zero-padded; an error at 9:05 on 3 March is written as 3/3/<year>
            ' Ora:9:5, followed by the error number, Err.Erl, the form name and the description.
            Dim newArray1() As String = {Date.Now.Day.ToString, "/", CStr(Date.Now.Month), "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(written, String.Concat(newArray1))
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Saves the invoice and reports success. The online steps and closing the form run only when
    ''' Principale.TextBoxFOL holds a non-zero value; with zero, the form stays open after saving.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        emettifattura()
        ' The text is compared with the number 0, so VB converts it to a number before comparing.
        If Principale.TextBoxFOL.Text <> 0 Then
            UpFatturaOnLine()
        End If
        MsgBox("Fattura modificata")
        NumerazioniDateContabilità.ricerca()
        If Principale.TextBoxFOL.Text <> 0 Then
            ' Online invoices are unlocked only when neither the InsFattura form nor the
            ' DelFattura form is showing.
            If InsFattura.Visible = False And DelFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the current invoice in a fixed order: it finds the invoice ID, updates the Fatture
    ''' row, copies the issuer and client data, replaces all line items, saves the Table01 and
    ''' Table03 extras and logs the change in Operazioni. The ID must be found first because every
    ''' later statement uses it as its key. A failure at any step jumps to errore, and statements
    ''' already run stay applied.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo errore

        Dim DatiFatture As String = ""
        Dim ORAadd As String = ""
        Dim NomeDitta As String = ""
        Dim oraUPDATE As String = ""
        Dim IntestazioneSezDoc1, IntestazioneSezDoc2 As String
        IntestazioneSezDoc1 = ""
        IntestazioneSezDoc2 = ""
        Dim via As String = ""
        Dim civico As String = ""
        Dim cap As String = ""
        Dim citta As String = ""
        Dim stato As String = ""
        Dim piva As String = ""
        Dim cf As String = ""
        Dim regimefiscale As String = ""
        Dim logo As String = ""
        Dim PrezzoScontato As String
        Dim ESENTE As String = ""
        Dim INSERT1, INSERT2, SELECTå, SELECTå1, selectå2, selectå3, selectå4, selectå5, selectå6, selectå7, selectå8, selectå9, selectå10, selectå11, selectå12, selectå13 As String
        Dim INSERT3 As String
        INSERT3 = ""
        Dim selectå14 As String
        selectå14 = ""
        Dim EsenteBollo As Integer = 0
        Dim MarchioCE As String = "NO"
        Dim NOteESENTE As String = ""
        Dim Anno As Integer
        Dim Mese As Integer
        Dim GiornoOggi As Integer
        Dim data As Date = Date.Now
        GiornoOggi = data.Date.Day
        Mese = data.Month
        Anno = data.Year
        Dim cmd As OleDbCommand
        cmd = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        ' The stamp-duty checkbox becomes 1 or 0 in the IPC column, and the CE checkbox becomes SI
        ' or NO in MarchioCE.
        If CheckBox4.Checked = True Then
            EsenteBollo = 1
        End If
        If CheckBox5.Checked = True Then
            MarchioCE = "SI"
        End If

        Dim cmd3 As OleDbCommand
        Dim rs3 As OleDbDataReader
        Dim sqlstr3 As String
        ' The invoice is found by its number, year and numbering series, taken from ComboBox7,
        ' ComboBox1 and ComboBox10.
        sqlstr3 = "SELECT ID FROM Fatture WHERE Numero=? AND Anno=? AND Numerazione=?"
        cmd3 = New OleDbCommand(sqlstr3, objConnection)
        ' OleDb binds ? placeholders by position and ignores the names, so the parameters must be
        ' added in the same order as the placeholders.
        cmd3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd3.Parameters.AddWithValue("@Numerazione", Me.ComboBox10.Text)
        rs3 = cmd3.ExecuteReader
        rs3.Read()
        Dim IDFat As Integer
        ' If no invoice matches, Read returns False, this line throws, and nothing is written.
        IDFat = rs3.Item(0)
        rs3.Close()
        Dim Pagamento As String
        ' GIORNO is not declared in this method; when TextBox1 is empty it keeps whatever value it
        ' already held.
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If

        Dim da1 As OleDbCommand
        Dim OK1 As OleDbDataAdapter
        Dim sql1 As String
        sql1 = "UPDATE Fatture SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=?,IPC=?,MarchioCE=? WHERE ID=?"
        da1 = New OleDbCommand(sql1, objConnection)
        da1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        da1.Parameters.AddWithValue("@Giorno", GIORNO)
        da1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        da1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        da1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        da1.Parameters.AddWithValue("@ST", TextBox15.Text)
        da1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        da1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        da1.Parameters.AddWithValue("@IPC", EsenteBollo)
        da1.Parameters.AddWithValue("@MarchioCE", MarchioCE)
        da1.Parameters.AddWithValue("@ID", IDFat)
        OK1 = da1.ExecuteScalar()

        Dim cmd0 As OleDbCommand
        Dim rs0 As OleDbDataReader
        Dim sqlstr0 As String
        Dim TUPLEcont As Object
        ' The issuer data is copied only when DatiFatture holds exactly one row. With zero rows or
        ' several, every field stays empty, and the header update below writes empty strings.
        sqlstr0 = "SELECT count(*) FROM DatiFatture"
        cmd0 = New OleDbCommand(sqlstr0, objConnection)
        rs0 = cmd0.ExecuteReader
        rs0.Read()
        TUPLEcont = rs0.Item(0)
        rs0.Close()

        If TUPLEcont = 1 Then
            Dim rs2 As OleDbDataReader
            Dim cmd2 As OleDbCommand
            Dim InizioSQL2 As String
            InizioSQL2 = "SELECT * FROM DatiFatture"
            cmd2 = New OleDbCommand(InizioSQL2, objConnection)
            rs2 = cmd2.ExecuteReader
            rs2.Read()
            NomeDitta = rs2.Item(1).ToString
            via = rs2.Item(2).ToString
            civico = rs2.Item(3).ToString
            cap = rs2.Item(4).ToString
            citta = rs2.Item(5).ToString
            stato = rs2.Item(6).ToString
            piva = rs2.Item(7).ToString
            cf = rs2.Item(8).ToString
            regimefiscale = rs2.Item(9).ToString
            logo = rs2.Item(10).ToString
            ' Quotes are doubled because these values are concatenated into the quoted literals of
            ' the IntestazioneFattura update.
            NomeDitta = NomeDitta.Replace("'", "''")
            via = via.Replace("'", "''")
            civico = civico.Replace("'", "''")
            cap = cap.Replace("'", "''")
            citta = citta.Replace("'", "''")
            stato = stato.Replace("'", "''")
            piva = piva.Replace("'", "''")
            cf = cf.Replace("'", "''")
            regimefiscale = regimefiscale.Replace("'", "''")
            logo = logo.Replace("'", "''")
            rs2.Close()
        End If

        Dim OK2 As OleDbDataAdapter
        Dim da3 As OleDbCommand
        Dim sql3 As String
        ' The invoice's header row is matched by its Fattura column against IDFat; if no such row
        ' exists, the update changes nothing.
        sql3 = "UPDATE IntestazioneFattura SET Nome='" + NomeDitta + "',Via='" + via + "',N='" + civico + "',CAP='" + cap + "',Citta='" + citta + "',Stato='" + stato + "',Piva='" + piva + "',CF='" + cf + "',Reg='" + regimefiscale + "',Logo='" & logo & "' WHERE Fattura=" + IDFat.ToString + ""
        da3 = New OleDbCommand(sql3, objConnection)
        OK2 = da3.ExecuteScalar()

        Dim cmd1 As OleDbCommand
        Dim rs1 As OleDbDataReader
        Dim Campocont As Object
        Dim sqlstr1 As String
        ' The client record is found through the CLIENTE array, indexed by ComboBox1's selected
        ' index.
        sqlstr1 = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE((Me.ComboBox1.SelectedIndex)) & ""
        cmd1 = New OleDbCommand(sqlstr1, objConnection)
        rs1 = cmd1.ExecuteReader
        rs1.Read()
        Campocont = rs1.Item(0)
        ' Client data comes from Anagrafica only when exactly one record matches and CheckBox2 is
        ' ticked; otherwise the values typed on the form are used.
        If Campocont = 1 And Me.CheckBox2.Checked = True Then
            Dim sql1a As String
            sql1a = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE((Me.ComboBox1.SelectedIndex)) & ""
            Dim cmd1a As OleDbCommand
            Dim cmd2a As OleDbDataReader
            Dim RagSoc, Nome, cogn, ViaCli, CIvico2, Cap1, CIt, PI, CFF, Naz, PROV, TIpo As String
            cmd1a = New OleDbCommand(sql1a, objConnection)
            cmd2a = cmd1a.ExecuteReader
            cmd2a.Read()
            RagSoc = cmd2a.Item(1).ToString
            cogn = cmd2a.Item(3).ToString
            Nome = cmd2a.Item(2).ToString
            ViaCli = cmd2a.Item(8).ToString
            CIvico2 = cmd2a.Item(9).ToString
            Cap1 = cmd2a.Item(10).ToString
            CIt = cmd2a.Item(7).ToString
            PI = cmd2a.Item(17).ToString
            CFF = cmd2a.Item(4).ToString
            PROV = cmd2a.Item(31).ToString
            Naz = cmd2a.Item(11).ToString
            RagSoc = RagSoc.Replace("'", "''")
            cogn = cogn.Replace("'", "''")
            Nome = Nome.Replace("'", "''")
            ViaCli = ViaCli.Replace("'", "''")
            CIvico2 = CIvico2.Replace("'", "''")
            Cap1 = Cap1.Replace("'", "''")
            CIt = CIt.Replace("'", "''")
            PI = PI.Replace("'", "''")
            CFF = CFF.Replace("'", "''")
            PROV = PROV.Replace("'", "''")
            Naz = Naz.Replace("'", "''")
            cmd2a.Close()
            Dim TIppon As Object
            TIppon = ""
            ' Intestazione is stored as R when RadioButton1 is checked and as CN in every other
            ' case.
            If Me.RadioButton1.Checked = True Then
                TIppon = "R"
            Else
                TIppon = "CN"
            End If
            Dim OK2a As OleDbDataAdapter
            Dim da1a As OleDbCommand
            sql1a = "UPDATE ClienteFattura SET RagSociale='" + RagSoc + "',Cognome='" + cogn + "',Nome='" + Nome + "',Via='" + ViaCli + "',N='" + CIvico2 + "',CAP='" + Cap1 + "',Città='" + CIt + "',Piva='" + PI + "',CF='" + CFF + "',Stato='" + Naz + "',Provincia='" + PROV + "',Intestazione='" + TIppon + "' WHERE Fattura=" + IDFat.ToString + ""
            da1a = New OleDbCommand(sql1a, objConnection)
            OK2a = da1a.ExecuteScalar()

        Else

            ' The user is warned that the recipient data shown on the form will be used instead of
            ' the saved client record.
            MsgBox("La fattura sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ' The text boxes are escaped in place so their contents can be concatenated into the
            ' SQL literal. The same boxes are changed back once the update has run.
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

            Dim RagSoc, Nome, cogn, ViaCli, CIvico2, Cap1, CIt, PI, CFF, Naz, PROV, TIpo As String
            RagSoc = TextBox20.Text
            cogn = TextBox19.Text
            Nome = TextBox21.Text
            ViaCli = TextBox4.Text
            CIvico2 = TextBox5.Text
            Cap1 = TextBox7.Text
            CIt = TextBox3.Text
            PI = TextBox8.Text
            CFF = TextBox9.Text
            PROV = TextBox22.Text
            Naz = TextBox18.Text
            Dim TIppon As Object
            TIppon = ""
            If Me.RadioButton1.Checked = True Then
                TIppon = "R"
            Else
                TIppon = "CN"
            End If
            Dim OK2a As OleDbDataAdapter
            Dim da1a As OleDbCommand
            Dim sql1a As String
            sql1a = "UPDATE ClienteFattura SET RagSociale='" + RagSoc + "',Cognome='" + cogn + "',Nome='" + Nome + "',Via='" + ViaCli + "',N='" + CIvico2 + "',CAP='" + Cap1 + "',Città='" + CIt + "',Piva='" + PI + "',CF='" + CFF + "',Stato='" + Naz + "',Provincia='" + PROV + "',Intestazione='" + TIppon + "' WHERE Fattura=" + IDFat.ToString + ""
            da1a = New OleDbCommand(sql1a, objConnection)
            OK2a = da1a.ExecuteScalar()
            ' Single quotes are restored so the form shows what the user typed.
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

        Dim cmd2b As OleDbCommand
        Dim OK2b As OleDbDataAdapter
        Dim da2b As OleDbCommand
        Dim sql2b As String
        ' Every stored line of this invoice is deleted and then inserted again from the grid, so
        ' the saved lines always match the grid; an empty grid leaves the invoice with no lines.
        sql2b = "DELETE FROM ContenutoFattura WHERE Fattura=" + IDFat.ToString + ""
        da2b = New OleDbCommand(sql2b, objConnection)
        OK2b = da2b.ExecuteScalar()
        Dim righe As Integer
        ' Each grid row becomes one ContenutoFattura row, and its values are bound to the
        ' placeholders in the order they are added.
        For righe = 0 To Me.DataGridView1.RowCount - 1
            Dim Codice As String
            Dim Quantità1 As String
            Dim PrezzoUni1 As String
            Dim Um As String
            Dim Aliquota As String
            Dim Descrizione As String
            Dim Perc As Double
            Dim OK As OleDbDataAdapter
            Dim cmd1b As OleDbCommand
            Descrizione = DataGridView1.Rows(righe).Cells(3).Value
            Codice = DataGridView1.Rows(righe).Cells(0).Value
            Um = DataGridView1.Rows(righe).Cells(1).Value
            PrezzoUni1 = DataGridView1.Rows(righe).Cells(2).Value
            Aliquota = DataGridView1.Rows(righe).Cells(4).Value
            Quantità1 = DataGridView1.Rows(righe).Cells(9).Value
            PrezzoScontato = DataGridView1.Rows(righe).Cells(6).Value
            ESENTE = DataGridView1.Rows(righe).Cells(7).Value
            NOteESENTE = DataGridView1.Rows(righe).Cells(2).Value
            ' The cell value is divided by 100, so 20 becomes 0.2, and it is stored as text in the
            ' current culture's number format.
            Perc = DataGridView1.Rows(righe).Cells(6).Value / 100

            Dim figlio As String
            Dim CodInterno As String
            Dim sql1b As String
            sql1b = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)"
            cmd1b = New OleDbCommand(sql1b, objConnection)
            cmd1b.Parameters.AddWithValue("@Fattura", IDFat)
            ' If(x, "") turns a cell with no value into an empty string, so a missing value is
            ' stored as empty rather than as Nothing.
            cmd1b.Parameters.AddWithValue("@Descrizione", If(Descrizione, ""))
            cmd1b.Parameters.AddWithValue("@Un", If(Codice, ""))
            cmd1b.Parameters.AddWithValue("@Quantita", If(Um, ""))
            cmd1b.Parameters.AddWithValue("@PrezzoUni", If(Aliquota, ""))
            cmd1b.Parameters.AddWithValue("@AliquotaIVA", Perc.ToString())
            cmd1b.Parameters.AddWithValue("@Sconto", If(ESENTE, ""))
            cmd1b.Parameters.AddWithValue("@CODICE", If(NOteESENTE, ""))
            cmd1b.Parameters.AddWithValue("@Prez3", If(Quantità1, ""))
            OK = cmd1b.ExecuteScalar()
        Next righe

        ' Table01 is keyed by the invoice ID written as text. The count chooses between updating
        ' the existing row and inserting a new one, so each invoice keeps a single note row.
        DatiFatture = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & IDFat & "'"
        Dim rs0b As OleDbDataReader
        Dim cmd0b As OleDbCommand
        cmd0b = New OleDbCommand(DatiFatture, objConnection)
        rs0b = cmd0b.ExecuteReader
        rs0b.Read()
        Dim TUPLEcontb As Integer
        TUPLEcontb = rs0b.Item(0)
        rs0b.Close()
        If TUPLEcontb > 0 Then
            Dim cmd2d As OleDbCommand
            Dim OK2d As OleDbDataAdapter
            Dim da2d As OleDbCommand
            Dim dddd As String
            dddd = TextBox23.Text
            dddd = dddd.Replace("'", "''")
            Dim sql2d As String
            sql2d = "UPDATE Table01 SET CampoA2='" + dddd + "' WHERE CampoA1='" + IDFat.ToString + "'"
            da2d = New OleDbCommand(sql2d, objConnection)
            OK2d = da2d.ExecuteScalar()

        Else

            Dim cmd3b As OleDbCommand
            Dim OK3b As OleDbDataAdapter
            Dim da3b As OleDbCommand
            Dim sql3b As String
            Dim descrizionee As String
            descrizionee = TextBox23.Text
            descrizionee = descrizionee.ToString.Replace("'", "''")
            sql3b = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & IDFat & "','" & descrizionee & "')"
            da3b = New OleDbCommand(sql3b, objConnection)

            OK3b = da3b.ExecuteScalar()

        End If

        ' When ComboBox6 is shown, its text and TextBox13 are saved to Table03; when it is hidden,
        ' both columns are blanked. Either way only an existing row whose CODICE equals the
        ' invoice ID is changed.
        If Me.ComboBox6.Visible = True Then
            Dim cmd4b As OleDbCommand
            Dim OK4b As OleDbDataAdapter
            Dim da4b As OleDbCommand
            Dim EEEE As String
            EEEE = ""
            Dim tttt As String
            tttt = ""
            EEEE = ComboBox6.Text
            tttt = TextBox13.Text
            EEEE = EEEE.Replace("'", "''")
            tttt = tttt.Replace("'", "''")
            Dim sql4b As String
            sql4b = "UPDATE Table03 SET CampoA1='" & EEEE & "', Note1='" + tttt + "' WHERE CODICE='" + IDFat.ToString + "'"
            da4b = New OleDbCommand(sql4b, objConnection)

            OK4b = da4b.ExecuteScalar()

        Else
            Dim cmd4b As OleDbCommand
            Dim OK4b As OleDbDataAdapter
            Dim da4b As OleDbCommand
            Dim EEEE As String
            EEEE = ""
            Dim tttt As String
            tttt = ""
            Dim sql4b As String
            sql4b = "UPDATE Table03 SET CampoA1='" & EEEE & "', Note1='" + tttt + "' WHERE CODICE='" + IDFat.ToString + "'"
            da4b = New OleDbCommand(sql4b, objConnection)

            OK4b = da4b.ExecuteScalar()
        End If

        ' Makes sure the connection is open before the Operazioni log entry is written.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ADDOPERAZIONI2 As String
        ADDOPERAZIONI2 = ""
        ADDOPERAZIONI2 = Principale.TextBox6.Text
        Dim sqlAdd As String
        Dim data2 As Date = Date.Now
        ' Date and time are written straight into the SQL, and the time is not padded, so 14:07 is
        ' stored as 14:7. Only the text and the user are passed as parameters.
        sqlAdd = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Date.Now.Date & "','" & Date.Now.Hour & ":" & Date.Now.Minute & "',?,?);"
        Dim da As OleDbDataAdapter
        Dim cmdAdd As OleDbCommand
        cmdAdd = New OleDbCommand(sqlAdd, objConnection)
        ' The log text records the invoice number from ComboBox7 and the value of ComboBox1.
        cmdAdd.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmdAdd.Parameters.AddWithValue("@Utente", ADDOPERAZIONI2)
        da = cmdAdd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        rs1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run also falls through to this label; Err.Number is then 0, so the block is
' skipped.
errore: Dim NomeForm As String = ""
        Dim NumeroErrore As String = ""
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Dim newArray() As String = {"Unexpected error", Err.Number.ToString, " in Form ", Me.Name.ToString, vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(newArray))
            Dim written As String = Application.StartupPath & "\Error.log"
            Dim newArray1() As String = {Date.Now.Day.ToString, "/", CStr(Date.Now.Month), "/", Date.Now.Year.ToString, " Ora:", CStr(Date.Now.Hour), ":", CStr(Date.Now.Minute), " - Error Number: ", CStr(Err.Number), " Line:", CStr(Err.Erl), " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            File.AppendAllText(written, String.Concat(newArray1))
            Exit Sub
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Only digits, backspace (code 8) and the comma (code 44) get through; every other key is
        ' marked handled and dropped, which keeps the comma as the only decimal separator.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' TextBox15 is cleared only while it shows exactly "0,00", so a value the user has typed
        ' stays.
        If (TextBox15.Text = "0,00") Then
            TextBox15.Text = ""
        End If
    End Sub


    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Uses the same key filter as TextBox15: digits, backspace and the comma are allowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub


End Class
