' Rewrites an existing unnumbered FattureR invoice, chosen by year and number, from the form's
' current contents. Choosing a year in ComboBox1 makes riempimesi fill ComboBox9 with the distinct
' months that have such invoices, and clears the number selection. emettifattura finds the invoice
' ID, then updates the header, the issuer block from DatiFatture and the recipient block from a
' Fornitori record or the on-screen fields. It then replaces the line items with the grid rows and
' logs the change in Operazioni. Both database methods open the shared objConnection only if it is
' closed and close it again; on error they show a message and append to Error.log.
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day written into the invoice's Giorno column; emettifattura replaces it only when TextBox1
    ''' is not empty, otherwise whatever value it already holds is written.
    ''' </summary>
    Private GIORNO As Integer
    ''' <summary>
    ''' Month and year written into the Mese and Anno columns; emettifattura does not read ComboBox9
    ''' or ComboBox1 for these, so the row can get a year other than the ComboBox1 year it was
    ''' looked up by.
    ''' </summary>
    Private MESER As Integer
    Private ANNOR As Integer

    ''' <summary>
    ''' Supplies the NumeroRBis value written to the invoice header.
    ''' </summary>
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Day of the invoice; a non-empty entry is converted to an integer into GIORNO, and
    ''' non-numeric text raises an error that ends emettifattura through its handler.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, and the selected supplier exists exactly once in Fornitori, the recipient
    ''' block is copied from that record instead of from the displayed fields.
    ''' </summary>
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Lists the distinct months that have invoices in the chosen year; filled by riempimesi.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Works in a fixed order: locate the ID, update header, issuer block, recipient block, replace
    ''' line items, then log. The ID found first keys every later statement. No transaction wraps
    ''' the statements, so an error partway leaves the earlier ones applied and jumps to errore.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo errore
        Dim RichiestaFattura As MySql.Data.MySqlClient.MySqlCommand
        Dim RispostaFattura As MySql.Data.MySqlClient.MySqlDataReader
        Dim RispostaFatturaVecchia As MySql.Data.MySqlClient.MySqlDataReader
        Dim via As String = ""
        Dim n As String = ""
        Dim cap As String = ""
        Dim citta As String = ""
        Dim stato As String = ""
        Dim piva As String = ""
        Dim cf As String = ""
        Dim reg As String = ""
        Dim logo As String = ""
        Dim ragsoc As String = ""
        Dim cognome As String = ""

        Dim RichiestaIntestazione As MySql.Data.MySqlClient.MySqlCommand
        Dim RispostaIntestazione As MySql.Data.MySqlClient.MySqlDataReader

        Dim nome2 As String = ""
        Dim sql As String

        Dim dadb As Date = Now

        Dim giornoOggi As Integer = dadb.Day
        Dim mese As Integer = dadb.Month
        Dim Anno As Integer = dadb.Year

        Dim Rispostacorr As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim RichiestaCFI As MySql.Data.MySqlClient.MySqlCommand

        Dim RichiestaFI As MySql.Data.MySqlClient.MySqlCommand

        Dim AggAggFatt As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim AggAggFI As MySql.Data.MySqlClient.MySqlDataAdapter

        Dim RichiestaCliente As MySql.Data.MySqlClient.MySqlCommand
        Dim RispostaCliente As MySql.Data.MySqlClient.MySqlDataReader

        Dim ComSele As MySql.Data.MySqlClient.MySqlCommand
        Dim RispostaSele As MySql.Data.MySqlClient.MySqlDataAdapter

        Dim comando As MySql.Data.MySqlClient.MySqlCommand

        Dim CMD4 As MySql.Data.MySqlClient.MySqlCommand
        Dim objDataAdapter4 As MySql.Data.MySqlClient.MySqlDataAdapter

        comando = New MySql.Data.MySqlClient.MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        comando.Connection = objConnection

        Dim intestazionefattura As Integer


        ' Numerazione='' restricts the lookup to the same unnumbered rows riempimesi lists. If no
        ' row matches, Read returns False and Item(0) raises an error, so nothing is written.
        sql = "SELECT ID FROM FattureR WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=''"
        RichiestaFattura = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        RichiestaFattura.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        RichiestaFattura.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        RispostaFatturaVecchia = RichiestaFattura.ExecuteReader
        RispostaFatturaVecchia.Read()

        intestazionefattura = CType(RispostaFatturaVecchia.Item(0), Integer)
        RispostaFatturaVecchia.Close()

        If TextBox1.Text <> "" Then
            GIORNO = CType(TextBox1.Text, Integer)
        End If

        ' ExecuteScalar runs the UPDATE only for its effect; the returned value is not used.
        sql = "UPDATE FattureR SET Numero=@Numero,NumeroRBis=@NumeroRBis ,Giorno=@Giorno,Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & intestazionefattura & ""

        ComSele = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        ComSele.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ComSele.Parameters.AddWithValue("@NumeroRBis", TextBox24.Text)
        ComSele.Parameters.AddWithValue("@Giorno", GIORNO)
        ComSele.Parameters.AddWithValue("@Mese", MESER)
        ComSele.Parameters.AddWithValue("@Anno", ANNOR)
        ComSele.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ' ST, SIN and SIM come from TextBox15-17 and, unlike the grid values below, are sent as
        ' typed, without turning commas into dots.
        ComSele.Parameters.AddWithValue("@ST", TextBox15.Text)
        ComSele.Parameters.AddWithValue("@SIN", TextBox16.Text)
        ComSele.Parameters.AddWithValue("@SIM", TextBox17.Text)
        RispostaSele = ComSele.ExecuteScalar

        ' Issuer data are taken only when DatiFatture holds exactly one row; with zero or several
        ' rows the variables stay empty and the UPDATE below blanks the invoice's issuer fields.
        sql = "SELECT count(*) FROM DatiFatture"
        RichiestaFattura = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        RispostaFattura = RichiestaFattura.ExecuteReader

        RispostaFattura.Read()


        Dim aa As Object = CType(RispostaFattura.Item(0), Object)
        RispostaFattura.Close()

        If aa = 1 Then

            sql = "SELECT * FROM DatiFatture"
            RichiestaIntestazione = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            RispostaIntestazione = RichiestaIntestazione.ExecuteReader

            RispostaIntestazione.Read()

            ' Columns are read by position 1 to 10, column 0 skipped, so a change in DatiFatture's
            ' column order changes what is copied.
            nome2 = RispostaIntestazione.Item(1).ToString
            via = RispostaIntestazione.Item(2).ToString
            n = RispostaIntestazione.Item(3).ToString
            cap = RispostaIntestazione.Item(4).ToString
            citta = RispostaIntestazione.Item(5).ToString
            stato = RispostaIntestazione.Item(6).ToString
            piva = RispostaIntestazione.Item(7).ToString
            cf = RispostaIntestazione.Item(8).ToString
            reg = RispostaIntestazione.Item(9).ToString
            logo = RispostaIntestazione.Item(10).ToString

            RispostaIntestazione.Close()

        End If

        ' This update must run before the recipient section, which reuses nome2, via and the other
        ' variables; moving it later would write recipient values into the issuer block.
        sql = "UPDATE IntestazioneFatturaR SET Nome=@Nome,Via=@Via,N=@NCivico,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & intestazionefattura & ""

        ComSele = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        ComSele.Parameters.AddWithValue("@Nome", nome2)
        ComSele.Parameters.AddWithValue("@Via", via)
        ComSele.Parameters.AddWithValue("@NCivico", n)
        ComSele.Parameters.AddWithValue("@CAP", cap)
        ComSele.Parameters.AddWithValue("@Citta", citta)
        ComSele.Parameters.AddWithValue("@Stato", stato)
        ComSele.Parameters.AddWithValue("@Piva", piva)
        ComSele.Parameters.AddWithValue("@CF", cf)
        ComSele.Parameters.AddWithValue("@Reg", reg)
        ComSele.Parameters.AddWithValue("@Logo", logo)
        RispostaSele = ComSele.ExecuteScalar

        ' CLIENTE must have an entry at the current ComboBox8.SelectedIndex, because the Fornitori
        ' ID is taken from that slot.
        sql = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        RichiestaCliente = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        RispostaCliente = RichiestaCliente.ExecuteReader
        RispostaCliente.Read()
        Dim aaa As Integer = CType(RispostaCliente.Item(0), Integer)
        RispostaCliente.Close()

        ' Either a count other than 1 or an unchecked CheckBox2 leads to the Else branch, which
        ' uses the displayed fields.
        If aaa = 1 And CheckBox2.Checked = True Then
            sql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            RichiestaCliente = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            RispostaCliente = RichiestaCliente.ExecuteReader

            RispostaCliente.Read()
            ' Fornitori columns are read by position and not in order (CF is 4, city 7, VAT 17,
            ' reg 31 written as Provincia), so any change to that table's layout shifts these
            ' values.
            ragsoc = RispostaCliente.Item(1).ToString
            cognome = RispostaCliente.Item(2).ToString
            nome2 = RispostaCliente.Item(3).ToString
            via = RispostaCliente.Item(8).ToString
            n = RispostaCliente.Item(9).ToString
            cap = RispostaCliente.Item(10).ToString
            citta = RispostaCliente.Item(7).ToString
            piva = RispostaCliente.Item(17).ToString
            cf = RispostaCliente.Item(4).ToString
            reg = RispostaCliente.Item(31).ToString
            stato = RispostaCliente.Item(11).ToString

            RispostaCliente.Close()

            ' R when RadioButton1 is checked, otherwise CN; stored in Intestazione.
            Dim tipo As String = ""
            If RadioButton1.Checked = True Then
                tipo = "R"
            Else
                tipo = "CN"
            End If

            sql = "UPDATE ClienteFatturaR SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@NCivico,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & intestazionefattura

            RichiestaFI = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            RichiestaFI.Parameters.AddWithValue("@RagSociale", ragsoc)
            RichiestaFI.Parameters.AddWithValue("@Cognome", cognome)
            RichiestaFI.Parameters.AddWithValue("@Nome", nome2)
            RichiestaFI.Parameters.AddWithValue("@Via", via)
            RichiestaFI.Parameters.AddWithValue("@NCivico", n)
            RichiestaFI.Parameters.AddWithValue("@CAP", cap)
            RichiestaFI.Parameters.AddWithValue("@Citta", citta)
            RichiestaFI.Parameters.AddWithValue("@Piva", piva)
            RichiestaFI.Parameters.AddWithValue("@CF", cf)
            RichiestaFI.Parameters.AddWithValue("@Stato", stato)
            RichiestaFI.Parameters.AddWithValue("@Provincia", reg)
            RichiestaFI.Parameters.AddWithValue("@Intestazione", tipo)

            AggAggFI = RichiestaFI.ExecuteScalar

        Else

            ' The warning appears on every save that does not use the supplier record, including
            ' when CheckBox2 is simply unchecked.
            MsgBox("La fattura sarà registrata con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            ragsoc = TextBox20.Text
            cognome = TextBox19.Text
            nome2 = TextBox21.Text
            via = TextBox4.Text
            n = TextBox5.Text
            cap = TextBox7.Text
            citta = TextBox3.Text
            piva = TextBox8.Text
            cf = TextBox9.Text
            reg = TextBox22.Text
            stato = TextBox18.Text


            Dim valoretipofattura2 As String = ""
            If RadioButton1.Checked = True Then
                valoretipofattura2 = "R"
            Else
                valoretipofattura2 = "CN"
            End If

            ' Same UPDATE as the branch above, fed from the form's text boxes.
            sql = "UPDATE ClienteFatturaR SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@NCivico,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & intestazionefattura

            RichiestaFI = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            RichiestaFI.Parameters.AddWithValue("@RagSociale", ragsoc)
            RichiestaFI.Parameters.AddWithValue("@Cognome", cognome)
            RichiestaFI.Parameters.AddWithValue("@Nome", nome2)
            RichiestaFI.Parameters.AddWithValue("@Via", via)
            RichiestaFI.Parameters.AddWithValue("@NCivico", n)
            RichiestaFI.Parameters.AddWithValue("@CAP", cap)
            RichiestaFI.Parameters.AddWithValue("@Citta", citta)
            RichiestaFI.Parameters.AddWithValue("@Piva", piva)
            RichiestaFI.Parameters.AddWithValue("@CF", cf)
            RichiestaFI.Parameters.AddWithValue("@Stato", stato)
            RichiestaFI.Parameters.AddWithValue("@Provincia", reg)
            RichiestaFI.Parameters.AddWithValue("@Intestazione", valoretipofattura2)

            AggAggFI = RichiestaFI.ExecuteScalar

        End If

        ' All existing line items are deleted and recreated from the grid, so rows removed from
        ' the grid disappear and grid order becomes insert order; an error in the loop leaves only
        ' the rows inserted so far.
        sql = "DELETE FROM ContenutoFatturaR WHERE Fattura=" & intestazionefattura & ""
        RichiestaCFI = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        Rispostacorr = RichiestaCFI.ExecuteScalar

        Dim desc As String
        Dim quantità As String
        Dim prezzouni As String
        Dim iva As String
        Dim ums As String
        Dim sconto As String
        Dim PREZZ3 As String

        Dim CODICE As String
        Dim CODICE2 As String

        Dim i As Integer
        ' Cells used: 0 unit, 1 quantity, 2 code, 3 description, 4 unit price, 6 VAT percent, 7
        ' discount, 9 Prez3. A cell whose Value is Nothing makes ToString raise an error, ending
        ' the method through errore.
        For i = 0 To DataGridView1.RowCount - 1 Step 1
            desc = CType(Me.DataGridView1.Rows.Item(i).Cells(3).Value, String)
            ums = CType(DataGridView1.Rows(i).Cells(0).Value, String)
            ' Decimal commas become dots, e.g. 1,5 is stored as 1.5.
            quantità = CType(DataGridView1.Rows(i).Cells(1).Value.ToString.Replace(",", "."), String)
            CODICE = CType(DataGridView1.Rows(i).Cells(2).Value, String)
            prezzouni = CType(DataGridView1.Rows(i).Cells(4).Value.ToString.Replace(",", "."), String)
            PREZZ3 = CType(DataGridView1.Rows(i).Cells(9).Value.ToString.Replace(",", "."), String)
            iva = CType(DataGridView1.Rows(i).Cells(6).Value, String)
            sconto = CType(DataGridView1.Rows(i).Cells(7).Value.ToString.Replace(",", "."), String)

            CODICE2 = CType(Me.DataGridView1.Rows.Item(i).Cells(2).Value, String)

            ' The VAT percent is stored as a fraction: 22 becomes 0.22. Converting the Double to
            ' String follows the current culture and can give 0,22, so the Replace yields 0.22.
            Dim prova As Double = CType(DataGridView1.Rows(i).Cells(6).Value / 100, Double)

            Dim iva2 As String = CType(prova, String)
            iva2 = iva2.Replace(",", ".")

            ' Only the invoice ID is concatenated; every grid-derived value goes in as a
            ' parameter.
            sql = "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & intestazionefattura & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"

            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            comando.Parameters.AddWithValue("@Descrizione", desc)
            comando.Parameters.AddWithValue("@Un", ums)
            comando.Parameters.AddWithValue("@Quantita", quantità)
            comando.Parameters.AddWithValue("@PrezzoUni", prezzouni)
            comando.Parameters.AddWithValue("@AliquotaIVA", iva2)
            comando.Parameters.AddWithValue("@Sconto", sconto)
            comando.Parameters.AddWithValue("@CODICE", CODICE2)
            comando.Parameters.AddWithValue("@Prez3", PREZZ3)
            AggAggFatt = comando.ExecuteScalar()

        Next i

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utente As String = Principale.TextBox6.Text
        ' Data and Ora both begin with the same Principale.DataMySql(Now.Date, "D") text; Ora
        ' appends hour, minute and second without zero padding, e.g. 9:5:3.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        CMD4 = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        ' The log names the number and year as selected in ComboBox7 and ComboBox1, not the values
        ' written to the row.
        CMD4.Parameters.AddWithValue("@Testo", "Modificata la Fattura (R) N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        CMD4.Parameters.AddWithValue("@Utente", utente)
        objDataAdapter4 = CMD4.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached after success too, since no Exit Sub precedes it; Err.Number is 0 then, so the message
' and log entry appear only when an error was raised.
errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PercorsoAll As String = Application.StartupPath & "\Error.log"
            ' One line per error: day/month/year, hour:minute, error number, Erl and description,
            ' appended to Error.log in the startup folder.
            IO.File.AppendAllText(PercorsoAll, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Return
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Discards every key except digits, backspace (code 8) and the comma (code 44) by setting
        ' Handled; the check is per keystroke, so several commas can still be typed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick

        ' Clicking this box empties it, only while it reads exactly "0,00".
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If


    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the 0,00 placeholder on click so typing starts from an empty box; any other content
    ''' is left as it is.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick

        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If


    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15 and TextBox16.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same placeholder clearing as TextBox15 and TextBox16.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Discards all typed keys, so the year can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The Selezionare placeholder is ignored; a real year refreshes the month list and clears
        ' and disables ComboBox7, so a number from the previous year cannot stay selected.
        If ComboBox1.Text <> "Selezionare" Then

            ' riempimesi disables ComboBox9 again when the year has no invoices.
            ComboBox9.Enabled = True

            riempimesi()

            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Counts the distinct months first, then reads exactly that many rows from a second query,
    ''' relying on both queries returning the same set; with zero months the box shows Nessuna
    ''' fattura and is disabled.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore

        Dim comando As MySql.Data.MySqlClient.MySqlCommand

        comando = New MySql.Data.MySqlClient.MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        Dim sql As String

        Dim Richiesta As MySql.Data.MySqlClient.MySqlCommand
        Dim Risposta As MySql.Data.MySqlClient.MySqlDataReader
        Dim LastID As Integer

        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@Anno AND Numerazione='') as T1"
        Richiesta = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        Richiesta.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Risposta = Richiesta.ExecuteReader

        Risposta.Read()
        LastID = CType(Risposta.Item(0), Integer)
        Risposta.Close()
        ' Cleared before the branch so months of the previous year never remain, even when the new
        ' year has none.
        ComboBox9.Items.Clear()
        If LastID <> 0 Then

            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@Anno AND Numerazione='') as T1"
            Richiesta = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            Richiesta.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Risposta = Richiesta.ExecuteReader

            Dim p As Integer
            For p = 0 To LastID - 1 Step 1
                Risposta.Read()
                ComboBox9.Items.Add(Risposta.Item(0))
            Next
            Risposta.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Keeps the normal path out of the error block.
        Exit Sub
errore:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PercorsoAll As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(PercorsoAll, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' The reader is closed before the connection in case the error hit while it was open;
        ' Risposta is Nothing if the error came before the first ExecuteReader.
        If Risposta IsNot Nothing AndAlso Not Risposta.IsClosed Then
            Risposta.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
