' Saves the edits made on this form to an existing invoice. Button6_Click calls emettifattura,
' which finds the invoice ID from its number, year and numbering, then rewrites the header fields,
' issuer data, customer data, line items, conditions and dispense note, and writes an entry to
' Operazioni. Every statement runs on the shared objConnection and is keyed by that one ID, so the
' lookup must come first. The TextBox15–17 handlers limit typing to digits, backspace and comma
' and clear a "0,00" placeholder on click, while ComboBox1 accepts only list choices and resets
' the month and number choices when the year changes.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Day written into Fatture.Giorno. It is only set from TextBox1 when that box is not empty, so
    ''' an empty box keeps the previous value, which starts at 0.
    ''' </summary>
    Private GIORNO As Int32

    ''' <summary>
    ''' emettifattura catches its own exceptions and returns normally, so the message, the numbering
    ''' refresh and the later steps run whether or not the save went through. When
    ''' Principale.TextBoxFOL holds a non-zero value, UpFatturaOnLine runs after the local save and
    ''' the form closes at the end. SbloccaFattureOnline is called only when neither InsFattura nor
    ''' DelFattura is visible.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        If Principale.TextBoxFOL.Text <> 0 Then
            UpFatturaOnLine()
        End If
        MsgBox("Fattura modificata")
        NumerazioniDateContabilità.ricerca()
        If Principale.TextBoxFOL.Text <> 0 Then
            If InsFattura.Visible = False And DelFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs a fixed sequence of commands on objConnection: find the ID, then update Fatture,
    ''' IntestazioneFattura and ClienteFattura, replace ContenutoFattura, upsert Table01, update
    ''' Table03 and log to Operazioni. Any exception jumps to the Catch below, and steps already
    ''' executed stay written.
    ''' </summary>
    Private Sub emettifattura()
        Dim ord_carrello As Int32
        Dim percentuale As Double
        Dim query, CampoA1, CampoA2, CampoA3, CampoTB, CampoTB1, CampoTB2 As String
        Dim quantita, contributo, Prez3, sconto, NUM As String
        Dim objcmdd As MySqlCommand
        Dim aliquota_iva As String

        Dim NomeSoc, IndirizzoSoc, NumeroCivico, CodicePostale, Citta, Stato, PartitaIVA, CodiceFiscale, RegMarche, LogoSoc As String
        Dim RagSociale, Cognome, Nome, Via2, N, CAP2, Città2, Piva2, Cf2, Provincia, Stato2 As String

        ' These empty defaults are what gets written to IntestazioneFattura whenever DatiFatture
        ' does not hold exactly one row.
        RagSociale = ""
        Cognome = ""
        NomeSoc = ""
        IndirizzoSoc = ""
        NumeroCivico = ""
        CodicePostale = ""
        Citta = ""
        Stato = ""
        PartitaIVA = ""
        CodiceFiscale = ""
        RegMarche = ""
        LogoSoc = ""
        Provincia = ""

        Try
        Dim Tabellacarrello As New MySqlCommand

        ' The connection stays open for all the commands below and is closed only at the end of
        ' the Try or in the Catch.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Tabellacarrello.Connection = objConnection

        'LETTURA DELL'ANNO,MESE, IL GIORNO LO PRENDE DALL'IMPUT GIORNO
        Dim currentdate As Date
        currentdate = DateTime.Now.Date

        Dim gg As Int32
        Dim mm As Int32
        Dim aa As Int32
        Dim st As Int32
        Dim im As String

        gg = currentdate.Day
        mm = currentdate.Month
        aa = currentdate.Year
        st = 0

        ' IPC receives 1 when CheckBox4 is ticked and 0 otherwise. MarchioCE receives "SI" or "NO"
        ' from CheckBox5.
        If CheckBox4.Checked = True Then st = 1

        im = "NO"
        If CheckBox5.Checked = True Then im = "SI"

        'LEGGIAMO L'ID DELLA FATTURA
        Dim objcmdL1 As MySqlCommand
        Dim drL As MySqlDataReader
        Dim queryL As String
        Dim ID_Contatto As Int32
        Dim objcm As MySqlDataAdapter
        ' The invoice is identified by the text of ComboBox7 (number), ComboBox1 (year) and
        ' ComboBox10 (numbering).
        queryL = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione"
        objcmdL1 = New MySqlCommand(queryL, objConnection)
        objcmdL1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmdL1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objcmdL1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        drL = objcmdL1.ExecuteReader
        Try
            ' If no invoice matches, Read returns False and Item(0) throws, which goes to the
            ' Catch. The Finally closes the reader either way, because the connection must be free
            ' of open readers before the next command can run.
            drL.Read()
            ID_Contatto = drL.Item(0)
        Finally
            drL.Close()
        End Try

        If TextBox1.Text <> "" Then GIORNO = TextBox1.Text

        ' GIORNO, st and the ID are concatenated as numbers, and im is concatenated inside quotes.
        ' For example, GIORNO=15, st=1, im="SI" and ID=42 give "Giorno=15,...,IPC=1,MarchioCE='SI'
        ' WHERE ID=42".
        query = "UPDATE Fatture SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST," _
                    & "SIN=@SIN,SIM=@SIM,IPC=" & st & ",MarchioCE='" & im & "' WHERE ID=" & ID_Contatto & ""
        objcmdd = New MySqlCommand(query, objConnection)
        objcmdd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objcmdd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objcmdd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objcmdd.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        objcmdd.Parameters.AddWithValue("@ST", TextBox15.Text)
        objcmdd.Parameters.AddWithValue("@SIN", TextBox16.Text)
        objcmdd.Parameters.AddWithValue("@SIM", TextBox17.Text)
        objcm = objcmdd.ExecuteScalar

        query = "SELECT count(*) FROM DatiFatture"

        Dim drc As MySqlDataReader
        Dim objcmd As MySqlCommand
        Dim NOM As Object

        objcmd = New MySqlCommand(query, objConnection)
        drc = objcmd.ExecuteReader
        drc.Read()

        NOM = drc.Item(0)

        drc.Close()

        ' Issuer data is copied only when DatiFatture has exactly one row. With zero or several
        ' rows, the empty defaults are written instead.
        If NOM = 1 Then

            query = "SELECT * FROM DatiFatture"
            Dim objcmd8 As MySqlCommand
            Dim dr1 As MySqlDataReader

            objcmd8 = New MySqlCommand(query, objConnection)
            dr1 = objcmd8.ExecuteReader
            dr1.Read()

            ' Columns are taken by position 1 to 10, so column 0 is skipped and any reordering of
            ' DatiFatture's columns would shift every field.
            NomeSoc = dr1.Item(1).ToString
            IndirizzoSoc = dr1.Item(2).ToString
            NumeroCivico = dr1.Item(3).ToString
            CodicePostale = dr1.Item(4).ToString
            Citta = dr1.Item(5).ToString
            Stato = dr1.Item(6).ToString
            PartitaIVA = dr1.Item(7).ToString
            CodiceFiscale = dr1.Item(8).ToString
            RegMarche = dr1.Item(9).ToString
            LogoSoc = dr1.Item(10).ToString

            dr1.Close()

        End If

        ' The issuer block linked to this invoice is overwritten with the values gathered above.
        query = "UPDATE IntestazioneFattura SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & ID_Contatto & ""

        Dim objcmd3Intestazione As New MySqlCommand(query, objConnection)
        objcmd3Intestazione.Parameters.AddWithValue("@Nome", NomeSoc)
        objcmd3Intestazione.Parameters.AddWithValue("@Via", IndirizzoSoc)
        objcmd3Intestazione.Parameters.AddWithValue("@N", NumeroCivico)
        objcmd3Intestazione.Parameters.AddWithValue("@CAP", CodicePostale)
        objcmd3Intestazione.Parameters.AddWithValue("@Citta", Citta)
        objcmd3Intestazione.Parameters.AddWithValue("@Stato", Stato)
        objcmd3Intestazione.Parameters.AddWithValue("@Piva", PartitaIVA)
        objcmd3Intestazione.Parameters.AddWithValue("@CF", CodiceFiscale)
        objcmd3Intestazione.Parameters.AddWithValue("@Reg", RegMarche)
        objcmd3Intestazione.Parameters.AddWithValue("@Logo", LogoSoc)
        Dim objcmCondizioni As MySqlDataAdapter
        objcmCondizioni = objcmd3Intestazione.ExecuteScalar

        Dim objcmdAnagrafica As MySqlCommand
        Dim drAnagrafica As MySqlDataReader
        ' Counts the customer records whose ID matches the one CLIENTE returns for the selected
        ' ComboBox8 entry.
        query = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objcmdAnagrafica = New MySqlCommand(query, objConnection)
        drAnagrafica = objcmdAnagrafica.ExecuteReader
        drAnagrafica.Read()
        Dim htefases As Int32 = drAnagrafica.Item(0)
        drAnagrafica.Close()
        ' The stored customer record is used only when exactly one record matches and CheckBox2 is
        ' ticked. Otherwise the customer fields come from the text boxes on screen, after a
        ' warning.
        If htefases = 1 And CheckBox2.Checked = True Then
            Dim objcmdP4 As MySqlCommand
            Dim drP4 As MySqlDataReader
            query = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objcmdP4 = New MySqlCommand(query, objConnection)
            drP4 = objcmdP4.ExecuteReader
            drP4.Read()

            ' Anagrafica is read by position.
            RagSociale = drP4.Item(1).ToString
            Cognome = drP4.Item(2).ToString
            Nome = drP4.Item(3).ToString
            Via2 = drP4.Item(8).ToString
            N = drP4.Item(9).ToString
            CAP2 = drP4.Item(10).ToString
            ' The positions do not follow field order (city is 7, street 8, CF 4, VAT number 17,
            ' province 31), so these indexes must track the Anagrafica column layout.
            Città2 = drP4.Item(7).ToString
            Piva2 = drP4.Item(17).ToString
            Cf2 = drP4.Item(4).ToString
            Provincia = drP4.Item(31).ToString
            Stato2 = drP4.Item(11).ToString

            drP4.Close()
            'SALVATAGGIO FATTTURA SENZA DESTINATARIO
            Dim Con As Object = ""
            ' Intestazione is concatenated into the query as 'R' when RadioButton1 is checked and
            ' as 'CN' otherwise.
            If RadioButton1.Checked = True Then Con = "R" Else Con = "CN"
            query = "UPDATE ClienteFattura SET " + _
                        "RagSociale=@RagSociale," + _
                        "Cognome=@Cognome," + _
                        "Nome=@Nome," + _
                        "Via=@Via," + _
                        "N=@N," + _
                        "CAP=@CAP," + _
                        "Città=@Citta," + _
                        "Piva=@Piva," + _
                        "CF=@CF," + _
                        "Stato=@Stato," + _
                        "Provincia=@Provincia," + _
                        "Intestazione='" & Con & "' WHERE Fattura=" & ID_Contatto
            Dim objcmd4 As New MySqlCommand(query, objConnection)
            objcmd4.Parameters.AddWithValue("@RagSociale", RagSociale)
            objcmd4.Parameters.AddWithValue("@Cognome", Cognome)
            objcmd4.Parameters.AddWithValue("@Nome", Nome)
            objcmd4.Parameters.AddWithValue("@Via", Via2)
            objcmd4.Parameters.AddWithValue("@N", N)
            objcmd4.Parameters.AddWithValue("@CAP", CAP2)
            objcmd4.Parameters.AddWithValue("@Citta", Città2)
            objcmd4.Parameters.AddWithValue("@Piva", Piva2)
            objcmd4.Parameters.AddWithValue("@CF", Cf2)
            objcmd4.Parameters.AddWithValue("@Stato", Stato2)
            objcmd4.Parameters.AddWithValue("@Provincia", Provincia)
            Dim objcmFattura As MySqlDataAdapter
            objcmFattura = objcmd4.ExecuteScalar


        Else
            ' Same ClienteFattura update as the branch above, but fed from the form's text boxes.
            MsgBox("La fattura sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            RagSociale = TextBox20.Text
            Cognome = TextBox19.Text
            Nome = TextBox21.Text
            Via2 = TextBox4.Text
            N = TextBox5.Text
            CAP2 = TextBox7.Text
            Città2 = TextBox3.Text
            Piva2 = TextBox8.Text
            Cf2 = TextBox9.Text
            Provincia = TextBox22.Text
            Stato2 = TextBox18.Text
            'SALVATAGGIO FATTTURA SENZA DESTINATARIO
            Dim Con As Object = ""
            If RadioButton1.Checked = True Then Con = "R" Else Con = "CN"
            query = "UPDATE ClienteFattura SET " + _
                        "RagSociale=@RagSociale," + _
                        "Cognome=@Cognome," + _
                        "Nome=@Nome," + _
                        "Via=@Via," + _
                        "N=@N," + _
                        "CAP=@CAP," + _
                        "Città=@Citta," + _
                        "Piva=@Piva," + _
                        "CF=@CF," + _
                        "Stato=@Stato," + _
                        "Provincia=@Provincia," + _
                        "Intestazione='" & Con & "' WHERE Fattura=" & ID_Contatto
            Dim objcmd4 As New MySqlCommand(query, objConnection)
            objcmd4.Parameters.AddWithValue("@RagSociale", RagSociale)
            objcmd4.Parameters.AddWithValue("@Cognome", Cognome)
            objcmd4.Parameters.AddWithValue("@Nome", Nome)
            objcmd4.Parameters.AddWithValue("@Via", Via2)
            objcmd4.Parameters.AddWithValue("@N", N)
            objcmd4.Parameters.AddWithValue("@CAP", CAP2)
            objcmd4.Parameters.AddWithValue("@Citta", Città2)
            objcmd4.Parameters.AddWithValue("@Piva", Piva2)
            objcmd4.Parameters.AddWithValue("@CF", Cf2)
            objcmd4.Parameters.AddWithValue("@Stato", Stato2)
            objcmd4.Parameters.AddWithValue("@Provincia", Provincia)
            Dim objcmFattura As MySqlDataAdapter
            objcmFattura = objcmd4.ExecuteScalar

        End If

        ' Line items are replaced rather than merged. Every row for this invoice is deleted, then
        ' each grid row is inserted again.
        query = "DELETE FROM ContenutoFattura WHERE Fattura=" & ID_Contatto & ""
        Dim objcmc2 As New MySqlCommand(query, objConnection)
        Dim objcmc002 As MySqlDataAdapter

        objcmc002 = objcmc2.ExecuteScalar

        For ord_carrello = 0 To (DataGridView1.RowCount - 1)

            CampoA1 = DataGridView1.Rows(ord_carrello).Cells(3).Value
            CampoA2 = DataGridView1.Rows(ord_carrello).Cells(0).Value
            ' Decimal commas become dots so the text reaches MySQL in its numeric format, for
            ' example "1,5" becomes "1.5". The same applies to contributo, Prez3 and sconto.
            quantita = DataGridView1.Rows(ord_carrello).Cells(1).Value.ToString.Replace(",", ".")
            aliquota_iva = DataGridView1.Rows(ord_carrello).Cells(2).Value
            contributo = DataGridView1.Rows(ord_carrello).Cells(4).Value.ToString.Replace(",", ".")
            Prez3 = DataGridView1.Rows(ord_carrello).Cells(9).Value.ToString.Replace(",", ".")

            NUM = DataGridView1.Rows(ord_carrello).Cells(6).Value
            sconto = DataGridView1.Rows(ord_carrello).Cells(7).Value.ToString.Replace(",", ".")
            CampoA3 = DataGridView1.Rows(ord_carrello).Cells(2).Value

            ' Column 6 holds a whole percentage, so 22 becomes 0.22. Under a comma-decimal culture
            ' CStr yields "0,22", and the replace below turns it into "0.22", which is the value
            ' stored as AliquotaIVA.
            percentuale = DataGridView1.Rows(ord_carrello).Cells(6).Value / 100

            CampoTB = CStr(percentuale)

            CampoTB = CampoTB.Replace(",", ".")

            ' Grid columns map to fields as follows: 3 to Descrizione, 0 to Un, 1 to Quantità, 4
            ' to PrezzoUni, 6 divided by 100 to AliquotaIVA, 7 to Sconto, 2 to CODICE and 9 to
            ' Prez3.
            query = "INSERT INTO ContenutoFattura " + _
            "(Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) " + _
            "VALUES (" & ID_Contatto & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@Codice,@Prez3)"

            Dim objcmc1 As New MySqlCommand(query, objConnection)
            objcmc1.Parameters.AddWithValue("@Descrizione", CampoA1)
            objcmc1.Parameters.AddWithValue("@Un", CampoA2)
            objcmc1.Parameters.AddWithValue("@Quantita", quantita)
            objcmc1.Parameters.AddWithValue("@PrezzoUni", contributo)
            objcmc1.Parameters.AddWithValue("@AliquotaIVA", CampoTB)
            objcmc1.Parameters.AddWithValue("@Sconto", sconto)
            objcmc1.Parameters.AddWithValue("@Codice", CampoA3)
            objcmc1.Parameters.AddWithValue("@Prez3", Prez3)
            Dim objcmuiErrore As MySqlDataAdapter


            objcmuiErrore = objcmc1.ExecuteScalar

        Next

        'SALVATAGGIO/AGGIORNAMENTO CONDIZIONI
        query = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & ID_Contatto & "'"
        Dim dra1 As MySqlDataReader
        Dim objcmsa1 As MySqlCommand
        objcmsa1 = New MySqlCommand(query, objConnection)
        dra1 = objcmsa1.ExecuteReader
        dra1.Read()
        Dim Saporto As Int32 = dra1.Item(0)
        dra1.Close()

        ' Upsert keyed on CampoA1 holding the invoice ID as text. An existing row gets TextBox23's
        ' text, and with no existing row a new one is inserted.
        If Saporto > 0 Then
            CampoA2 = TextBox23.Text
            query = "UPDATE Table01 SET CampoA2=@CampoA2 WHERE CampoA1='" & ID_Contatto & "'"
            Dim objcma1 As New MySqlCommand(query, objConnection)
            objcma1.Parameters.AddWithValue("@CampoA2", CampoA2)
            Dim objcmua1 As MySqlDataAdapter
            objcmua1 = objcma1.ExecuteScalar
        Else
            CampoA2 = TextBox23.Text
            query = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & ID_Contatto & "',@CampoA2)"
            Dim objcmb2 As New MySqlCommand(query, objConnection)
            objcmb2.Parameters.AddWithValue("@CampoA2", CampoA2)
            Dim objcmuah As MySqlDataAdapter
            objcmuah = objcmb2.ExecuteScalar
        End If

        'DISPENSE
        If ComboBox6.Visible Then
            ' When ComboBox6 is shown, its text and TextBox13 go to the Table03 row whose CODICE
            ' is the invoice ID.
            CampoTB1 = ""
            CampoTB2 = ""
            CampoTB1 = ComboBox6.Text
            CampoTB2 = TextBox13.Text
            query = "UPDATE Table03 SET CampoA1=@CampoA1, Note1=@Note1 WHERE CODICE='" & ID_Contatto & "'"
            Dim objcmc4 As New MySqlCommand(query, objConnection)
            objcmc4.Parameters.AddWithValue("@CampoA1", CampoTB1)
            objcmc4.Parameters.AddWithValue("@Note1", CampoTB2)
            Dim objcmuc4 As MySqlDataAdapter
            objcmuc4 = objcmc4.ExecuteScalar
        Else
            ' When ComboBox6 is hidden, both fields are blanked. Both branches only UPDATE, so no
            ' Table03 row is created if none exists.
            CampoTB1 = ""
            CampoTB2 = ""
            query = "UPDATE Table03 SET CampoA1='" & CampoTB1 & "', Note1='" & CampoTB2 & "' WHERE CODICE='" & ID_Contatto & "'"
            Dim objcmc5 As New MySqlCommand(query, objConnection)
            Dim objcmuc5 As MySqlDataAdapter
            objcmuc5 = objcmc5.ExecuteScalar
        End If
        'FINE DISPENSE

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        ' Ora joins the formatted date with unpadded hour, minute and second, for example "…
        ' 9:5:3". Utente is taken from Principale.TextBox6.
        Dim notamove = Principale.TextBox6.Text
        query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" _
            & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim objcmn As New MySqlCommand(query, objConnection)
        objcmn.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        objcmn.Parameters.AddWithValue("@Utente", notamove)
        Dim objcm3mov As MySqlDataAdapter
        objcm3mov = objcmn.ExecuteScalar
        'FINE INSERIMENTO NELLA TABELLA OPERAZIONI
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Catch ex As Exception
        ' The connection is closed first so the next call's open check starts from a closed state.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Inside Catch, the Err object carries the caught exception's number. When it is non-zero,
        ' the user sees a message and a timestamped line with the number and description is
        ' appended to Error.log in the application's startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", _
            Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & DateTime.Now.Minute & " - " & _
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & _
            "Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        End Try
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only typed characters are filtered. Digits, backspace (code 8) and comma pass, and every
        ' other key is swallowed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> Asc(",") Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking the "0,00" placeholder empties the box so a fresh value can be typed.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    ''' <summary>
    ''' Same input filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> Asc(",") Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    ''' <summary>
    ''' Same input filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> Asc(",") Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Typing is suppressed, so the year can only be chosen from the list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The "Selezionare" placeholder does nothing. A real year re-enables ComboBox9 and calls
    ''' riempimesi, then disables and empties ComboBox7 and calls cancellafattura, so the invoice
    ''' number must be picked again for the new year.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "Selezionare" Then Exit Sub
        ComboBox9.Enabled = True
        riempimesi()
        ComboBox7.Enabled = False
        ComboBox7.Text = ""
        cancellafattura()
    End Sub
End Class
