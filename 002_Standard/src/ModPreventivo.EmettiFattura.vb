' Saves an edited quote back to the database and handles the input controls used while editing it.
' emettifattura finds the quote's ID from its number and year, then updates the quote row, the
' issuer header, the customer block, the content lines, an extra note and the operations log, in
' that order. All of these steps share objConnection and use that ID as the key. Selecting a year
' in ComboBox1 refills the month list through riempimesi and clears the form. Errors in either
' routine jump to a label that shows a message and appends to Error.log.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the last day typed in TextBox1 between calls, so when TextBox1 is empty the update
    ''' writes the previous value, or 0 on the first save.
    ''' </summary>
    Private GIORNO As Integer

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can attach the KeyPress and MouseClick
    ''' handlers.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Called from Button6_Click. Every failure is caught at Err_ and nothing is rethrown, so the
    ''' caller always continues to its own message.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo Err_

        Dim istruzioneSql As String
        Dim cmd, cmd1 As OleDbCommand
        Dim da1, da2, da7 As OleDbDataAdapter
        Dim dr3, dr4, dr5 As OleDbDataReader
        Dim datar3, datar4, datar5 As Object
        Dim com, RAGSOC, NOME, COGNOME, via, CIVICO, CAP, citta, stato, pIva As String
        Dim CF, SDI, PEC, PROVINCIA As String
        Dim d As Double
        Dim Giorno1, Mese1, Anno1, numero As Integer
        Dim dataoggi As Date
        Dim istruzioneSql2 As String
        Dim datar2 As Object

        ' Starts every address field as empty text, so the Replace calls and SQL concatenation
        ' never meet Nothing when a source branch is skipped.
        RAGSOC = ""
        COGNOME = ""
        NOME = ""
        via = ""
        CIVICO = ""
        CAP = ""
        citta = ""
        stato = ""
        pIva = ""
        CF = ""
        com = ""
        PROVINCIA = ""

        cmd1 = New OleDbCommand

        ' objConnection is shared by the form, so it is opened only when closed and closed again
        ' at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd1.Connection = objConnection

        'AGGIORNO PREVENTIVO
        dataoggi = Date.Now.Date
        Giorno1 = dataoggi.Day
        Mese1 = dataoggi.Month
        Anno1 = dataoggi.Year


        Dim istruzioneSql1 As String
        ' Numero from ComboBox7 and Anno from ComboBox1 identify the quote. Its ID becomes
        ' contafatture, the Fattura key for every table written below.
        istruzioneSql1 = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"
        Dim cmd0 As New OleDbCommand(istruzioneSql1, objConnection)
        cmd0.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd0.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim dr1 As OleDbDataReader
        dr1 = cmd0.ExecuteReader()
        ' If no quote matches, reading dr1(0) raises an error and control goes to Err_ before
        ' anything is written.
        dr1.Read()
        Dim contafatture As Integer
        contafatture = dr1(0)
        dr1.Close()
        If TextBox1.Text <> "" Then
            ' Converts the text implicitly, so a non-numeric day raises an error and ends the save
            ' at Err_.
            GIORNO = (TextBox1.Text)
        End If
        ' OleDb binds each "?" by position, so the AddWithValue calls must follow the order of the
        ' SET list and end with the ID. The month comes from ComboBox9.
        istruzioneSql = "UPDATE Preventivi SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        cmd = New OleDbCommand(istruzioneSql, objConnection)
        cmd.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd.Parameters.AddWithValue("?", GIORNO)
        cmd.Parameters.AddWithValue("?", ComboBox9.Text)
        cmd.Parameters.AddWithValue("?", ComboBox1.Text)
        cmd.Parameters.AddWithValue("?", ComboBox4.Text)
        cmd.Parameters.AddWithValue("?", TextBox15.Text)
        cmd.Parameters.AddWithValue("?", TextBox16.Text)
        cmd.Parameters.AddWithValue("?", TextBox17.Text)
        cmd.Parameters.AddWithValue("?", contafatture)
        da1 = cmd.ExecuteScalar()
        'AGGIORNO INTESTAZIONI--------------------
        istruzioneSql1 = "SELECT count(*) FROM Datipreventivi"
        Dim cmd00 As New OleDbCommand(istruzioneSql1, objConnection)
        Dim dr11 As OleDbDataReader
        dr11 = cmd00.ExecuteReader()
        dr11.Read()
        Dim datom As Object = dr11(0)
        dr11.Close()
        ' The header is copied only when Datipreventivi has exactly one row. With zero rows or
        ' several rows, IntestazionePreventivi is left as it was.
        If datom = 1 Then
            istruzioneSql1 = "SELECT * FROM Datipreventivi"
            Dim cmd7 As OleDbCommand = New OleDbCommand(istruzioneSql1, objConnection)
            Dim dr12 As OleDbDataReader
            dr12 = cmd7.ExecuteReader()
            dr12.Read()
            ' Columns are read by position, 1 to 10, skipping column 0, so this depends on the
            ' column order of Datipreventivi.
            NOME = dr12(1).ToString()
            via = dr12(2).ToString()
            CIVICO = dr12(3).ToString()
            CAP = dr12(4).ToString()
            citta = dr12(5).ToString()
            stato = dr12(6).ToString()
            pIva = dr12(7).ToString()
            CF = dr12(8).ToString()
            PROVINCIA = dr12(9).ToString()
            com = dr12(10).ToString()
            ' Single quotes are doubled because the values are pasted inside quoted SQL literals
            ' below. For example, Sant'Anna becomes Sant''Anna.
            NOME = NOME.Replace("'", "''")
            via = via.Replace("'", "''")
            CIVICO = CIVICO.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            citta = citta.Replace("'", "''")
            stato = stato.Replace("'", "''")
            pIva = pIva.Replace("'", "''")
            CF = CF.Replace("'", "''")
            PROVINCIA = PROVINCIA.Replace("'", "''")
            com = com.Replace("'", "''")
            dr12.Close()

            istruzioneSql = "UPDATE IntestazionePreventivi SET Nome='" & NOME & "',Via='" & via & "',N='" & CIVICO & "',CAP='" & CAP & "',Citta='" & citta & "',Stato='" & stato & "',Piva='" & pIva & "',CF='" & CF & "',Reg='" & PROVINCIA & "',Logo='" & com & "' WHERE Fattura=" & contafatture & ""
            Dim cmd5 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            Dim da5 As OleDbDataAdapter = cmd5.ExecuteScalar()
        End If


        'AGGIORNO DESTINATARI-----------------------------------------
        istruzioneSql = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim cmd10 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
        Dim dr10 As OleDbDataReader
        dr10 = cmd10.ExecuteReader()
        dr10.Read()

        ' Uses the stored customer record only when the ID taken from CLIENTE at ComboBox8's index
        ' matches one row and CheckBox4 is ticked. Otherwise the visible fields are saved.
        If dr10(0) = 1 And CheckBox4.Checked = True Then
            istruzioneSql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim cmd2 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            Dim dr2 As OleDbDataReader
            dr2 = cmd2.ExecuteReader()
            dr2.Read()
            ' Anagrafica columns are read by position. For example, city comes from column 7, VAT
            ' number from 17 and province from 31.
            RAGSOC = dr2(1).ToString()
            COGNOME = dr2(2).ToString()
            NOME = dr2(3).ToString()
            via = dr2(8).ToString()
            CIVICO = dr2(9).ToString()
            CAP = dr2(10).ToString()
            citta = dr2(7).ToString()
            pIva = dr2(17).ToString()
            CF = dr2(4).ToString()
            PROVINCIA = dr2(31).ToString()
            stato = dr2(11).ToString()
            RAGSOC = RAGSOC.Replace("'", "''")
            COGNOME = COGNOME.Replace("'", "''")
            NOME = NOME.Replace("'", "''")
            via = via.Replace("'", "''")
            CIVICO = CIVICO.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            citta = citta.Replace("'", "''")
            pIva = pIva.Replace("'", "''")
            CF = CF.Replace("'", "''")
            PROVINCIA = PROVINCIA.Replace("'", "''")
            stato = stato.Replace("'", "''")
            dr2.Close()

            ' Intestazione is "R" when RadioButton1 is checked and "CN" otherwise. Both branches
            ' set it the same way.
            datar5 = ""
            If RadioButton1.Checked = True Then
                datar5 = "R"
            Else
                datar5 = "CN"
            End If

            istruzioneSql = "UPDATE ClientePreventivo SET RagSociale='" & RAGSOC & "',Cognome='" & COGNOME & "',Nome='" & NOME & "',Via='" & via & "',N='" & CIVICO & "',CAP='" & CAP & "',Città='" & citta & "',Piva='" & pIva & "',CF='" & CF & "',Stato='" & stato & "',Provincia='" & PROVINCIA & "',Intestazione='" & datar5 & "' WHERE Fattura=" & contafatture & ""
            Dim cmd4 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            Dim da4 As OleDbDataAdapter = cmd4.ExecuteScalar()
        Else
            MsgBox("Il preventivo sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ' The form fields themselves get doubled quotes so they can be concatenated into the
            ' SQL text. The Replace calls after the update turn them back for display.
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
            RAGSOC = TextBox20.Text
            COGNOME = TextBox19.Text
            NOME = TextBox21.Text
            via = TextBox4.Text
            CIVICO = TextBox5.Text
            CAP = TextBox7.Text
            citta = TextBox3.Text
            pIva = TextBox8.Text
            CF = TextBox9.Text
            PROVINCIA = TextBox22.Text
            stato = TextBox18.Text
            datar5 = ""
            If RadioButton1.Checked = True Then
                datar5 = "R"
            Else
                datar5 = "CN"
            End If

            istruzioneSql = "UPDATE ClientePreventivo SET RagSociale='" & RAGSOC & "',Cognome='" & COGNOME & "',Nome='" & NOME & "',Via='" & via & "',N='" & CIVICO & "',CAP='" & CAP & "',Città='" & citta & "',Piva='" & pIva & "',CF='" & CF & "',Stato='" & stato & "',Provincia='" & PROVINCIA & "',Intestazione='" & datar5 & "' WHERE Fattura=" & contafatture & ""
            Dim cmd4 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            Dim da4 As OleDbDataAdapter = cmd4.ExecuteScalar()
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


        ' All existing lines of this quote are deleted first, then the grid is written back row by
        ' row, so rows removed in the grid disappear from the table.
        istruzioneSql = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & contafatture & ""
        Dim cmd3 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
        Dim da3 As OleDbDataAdapter = cmd3.ExecuteScalar()

        'CONTENUTO--------------------------------------------------------
        For i = 0 To DataGridView1.RowCount - 1 Step 1

            ' Grid cells are read by column index. A cell holding Nothing becomes an empty string
            ' through If(x, "") in the parameters.
            Dim Unita As String = (DataGridView1.Rows(i).Cells(3).Value)
            Dim Qta As String = (DataGridView1.Rows(i).Cells(0).Value)
            Dim Prezzo As String = (DataGridView1.Rows(i).Cells(1).Value)
            Dim prez3 As String = (DataGridView1.Rows(i).Cells(2).Value)
            Dim Iva As String = (DataGridView1.Rows(i).Cells(4).Value)
            Dim Descrizi As String = (DataGridView1.Rows(i).Cells(9).Value)
            Dim CODICE As String = (DataGridView1.Rows(i).Cells(6).Value)
            Dim sconto As String = (DataGridView1.Rows(i).Cells(7).Value)
            Dim prezzo3 As String = (DataGridView1.Rows(i).Cells(2).Value)
            ' Divides the grid's column 6 value by 100. For example, 22 becomes 0.22, which is
            ' passed as text.
            d = DataGridView1.Rows(i).Cells(6).Value / 100
            ' The nine values bind by position to the column list, in the order of the
            ' AddWithValue calls.
            istruzioneSql = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)"

            Dim cmdp As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            cmdp.Parameters.AddWithValue("?", contafatture)
            cmdp.Parameters.AddWithValue("?", If(Unita, ""))
            cmdp.Parameters.AddWithValue("?", If(Qta, ""))
            cmdp.Parameters.AddWithValue("?", If(Prezzo, ""))
            cmdp.Parameters.AddWithValue("?", If(Iva, ""))
            cmdp.Parameters.AddWithValue("?", CStr(d))
            cmdp.Parameters.AddWithValue("?", If(sconto, ""))
            cmdp.Parameters.AddWithValue("?", If(prezzo3, ""))
            cmdp.Parameters.AddWithValue("?", If(Descrizi, ""))
            Dim dap As OleDbDataAdapter = cmdp.ExecuteScalar()

        Next

        'INFO AGGIUNTIVE --------------------------------------------------------
        istruzioneSql = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & contafatture & "'"
        ' Table01 keeps one note per quote, keyed by the ID as text in CampoA5. An existing note
        ' is updated, and a new one is inserted otherwise.
        Dim cmd8 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
        Dim dr8 As OleDbDataReader
        dr8 = cmd8.ExecuteReader()
        dr8.Read()
        Dim datar8 As Integer
        datar8 = dr8(0)
        dr8.Close()
        ' Any count above zero takes the update path, so a quote never gets a second note from
        ' this routine.
        If datar8 > 0 Then
            Dim udpaclo1 As String
            udpaclo1 = TextBox23.Text
            udpaclo1 = udpaclo1.Replace("'", "''")
            istruzioneSql = "UPDATE Table01 SET CampoA6='" & (udpaclo1) & "' WHERE CampoA5='" & contafatture & "'"
            Dim cml As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            Dim dal As OleDbDataAdapter = cml.ExecuteScalar()
        Else
            Dim CampoA6 As String

            CampoA6 = TextBox23.Text
            CampoA6 = CampoA6.ToString().Replace("'", "''")
            istruzioneSql = "INSERT INTO Table01 (CampoA5,CampoA6) VALUES ('" & contafatture & "','" & (CampoA6) & "')"
            Dim cmd6 As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
            Dim da6 As OleDbDataAdapter = cmd6.ExecuteScalar()
        End If

        ' Reopens the connection if it was closed before the log insert runs.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim modette As String
        ' The user name for the log is taken from TextBox6 on the Principale form.
        modette = Principale.TextBox6.Text
        ' Date and time are concatenated as text. Minutes are not padded, so 9:05 is written as
        ' "9:5".
        istruzioneSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Dim cmdo As OleDbCommand = New OleDbCommand(istruzioneSql, objConnection)
        cmdo.Parameters.AddWithValue("?", "Modificato il Preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        cmdo.Parameters.AddWithValue("?", modette)
        Dim dao As OleDbDataAdapter = cmdo.ExecuteScalar()

        ' The connection is closed before dr10, which has stayed open since the destination step.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        dr10.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Also reached after a successful run, when Err.Number is 0. Statements that ran before a failure
' are not undone here.
Err_:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each error appends one line to Error.log in the startup folder. The line holds the
            ' day/month/year, the hour:minute, the error number and the description.
            Dim fileErr As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileErr, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Accepts digits, backspace (code 8) and comma (code 44), the decimal separator used by these
    ''' amounts. Any other key is swallowed by setting Handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, so typing does not append to it. Any other value is
    ''' left untouched.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Applies the same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Applies the same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Blocks typing, so the year can only change through a list selection.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Any real year reloads the months, then empties and disables ComboBox7, and finally clears
    ''' the grids and customer fields through cancellafattura.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have quotes in the year shown in ComboBox1.
    ''' </summary>
    Private Sub riempimesi()

        On Error GoTo L0

        Dim cmd As OleDbCommand
        Dim cmdf As OleDbCommand = New OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdf.Connection = objConnection
        Dim rigamese, righe As Integer
        Dim dr As OleDbDataReader
        Dim contarighe2 As String
        ' The count is taken first so the loop below knows how many rows to read.
        contarighe2 = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
        cmd = New OleDbCommand(contarighe2, objConnection)
        cmd.Parameters.AddWithValue("?", ComboBox1.Text)
        dr = cmd.ExecuteReader()
        dr.Read()
        ' For example, if the year has quotes in months 3 and 7, righe is 2 and two Read calls
        ' follow.
        righe = dr(0)
        dr.Close()
        ' The list is cleared before refilling, so changing the year never leaves months from the
        ' previous year.
        ComboBox9.Items.Clear()
        ' Any nonzero count counts as True. Zero shows "Nessun Preventivo" and disables the month
        ' list.
        If righe Then
            contarighe2 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
            Dim cmd2 As OleDbCommand = New OleDbCommand(contarighe2, objConnection)
            cmd2.Parameters.AddWithValue("?", ComboBox1.Text)
            Dim dr2 As OleDbDataReader
            dr2 = cmd2.ExecuteReader()
            Dim i As Integer
            ' Reads exactly righe rows, the count taken by the earlier query with the same filter.
            For i = 0 To righe - 1 Step 1
                dr2.Read()
                ComboBox9.Items.Add(dr2(0))
            Next
            dr2.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessun Preventivo"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Uses the same message and Error.log line as Err_ in emettifattura.
L0:

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileErr As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileErr, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

End Class
