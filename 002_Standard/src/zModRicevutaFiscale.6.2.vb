' Saves an edited fiscal receipt back to the MySQL database and limits what the user can type into
' the form's input controls. emettifattura uses the receipt number in ComboBox7 and the year in
' ComboBox1 to find the receipt's ID. Using that ID as the key, it rewrites the receipt row, its
' header copy, its client copy, its line items and two side tables, then writes a log entry. Every
' step runs on the class-level objConnection, which the method opens if needed and closes at the
' end. The event handlers keep the amount boxes numeric and clear the chosen receipt number
' whenever the year changes.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

#Region "Procedure"

    ''' <summary>
    ''' Overwrites every stored part of one existing receipt with what the form shows now. The
    ''' UPDATEs and the delete-then-insert of line items all filter on the ID found first, so no new
    ''' receipt is ever created here. If the number and year match no row, nothing is written and
    ''' the method returns early.
    ''' </summary>
    Private Sub emettifattura()
        Dim countNumero As Integer
        Dim RagSoc, Nome, Cognome, Note As String
        Dim objCommand As MySqlCommand
        Dim objCommand0 As MySqlCommand
        Dim objCommand01 As MySqlCommand
        Dim Data As Date
        Dim objReader As MySqlDataReader
        Dim objReader2 As MySqlDataReader
        Dim objReader70 As MySqlDataReader
        Dim objAdapter0 As MySqlDataAdapter
        Dim MySelect1 As String
        Dim giornoOggi, mese, anno As Integer
        Dim check As Integer
        Dim objCommand1 As MySqlCommand
        Dim objCommand2 As MySqlCommand

        Dim objAdapter2 As MySqlDataAdapter
        Dim objAdapter3 As MySqlDataAdapter
        Dim objAdapter6 As MySqlDataAdapter
        Dim NumRecord As Integer
        Dim Partitaiva, CodiceFiscale As String

        RagSoc = ""
        Cognome = ""
        Note = ""
        Nome = ""
        Partitaiva = ""
        CodiceFiscale = ""
        Dim logo, Reg As String
        Reg = ""
        logo = ""
        Dim objCommand6 As New MySqlCommand
        ' The connection is shared at class level and may already be open, so it is opened only
        ' when closed; reopening an open connection would throw.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand6.Connection = objConnection

        Dim F1, F2 As String
        Dim objCommand82, objCommand0c As MySqlCommand
        Dim objReader12, objReader702 As MySqlDataReader
        Dim objAdapter01 As MySqlDataAdapter
        Dim Arancella As String
        Dim objCommand1a As MySqlCommand
        Dim objAdapter1a As MySqlDataAdapter
        Dim Azienda As String
        Dim F3b, F4 As String
        Dim RiferimentoCliente As String
        F3b = ""
        F4 = ""
        Arancella = ""
        Data = Now.Date
        giornoOggi = Data.Day
        mese = Data.Month
        anno = Data.Year
        ' Number and year together identify a receipt, so the same number can exist in different
        ' years. Only the first matching ID is read.
        MySelect1 = "SELECT ID FROM RicevuteFiscali WHERE Numero=@Numero AND Anno=@Anno"
        objCommand0 = New MySqlCommand(MySelect1, objConnection)
        objCommand0.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand0.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader = objCommand0.ExecuteReader
        ' No match means the form is not showing a saved receipt. The reader and the connection
        ' are closed before leaving so the shared connection is not left open.
        If Not objReader.Read() Then
            objReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End If
        ' From here on, check (the receipt's ID) is the key for every table written below, either
        ' as ID or as Fattura, or as the text in CampoA7 and CODICE.
        check = CInt(objReader(0))
        objReader.Close()

        ' GIORNO is not declared in this method. When TextBox1 is empty, whatever value GIORNO
        ' already holds is written as the day. A non-numeric entry makes CInt throw.
        If TextBox1.Text <> "" Then
            GIORNO = CInt(TextBox1.Text)
        End If
        ' The day and the ID are concatenated into the SQL text as numbers, while the month, year,
        ' payment and the three amounts from TextBox15-17 travel as parameters.
        MySelect1 = "UPDATE RicevuteFiscali SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & check & ""
        objCommand1 = New MySqlCommand(MySelect1, objConnection)
        objCommand1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        objCommand1.Parameters.AddWithValue("@ST", TextBox15.Text)
        objCommand1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        objCommand1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        objAdapter3 = objCommand1.ExecuteScalar

        '' INTESTAZIONE

        MySelect1 = "SELECT count(*) FROM DatiFatture"
        objCommand0c = New MySqlCommand(MySelect1, objConnection)
        objReader702 = objCommand0c.ExecuteReader
        objReader702.Read()
        NumRecord = objReader702(0)
        objReader702.Close()
        ' The issuer header is copied only when DatiFatture holds exactly one row. With zero or
        ' several rows, the header variables keep the empty strings set at the top, and the UPDATE
        ' below blanks the stored header.
        If NumRecord = 1 Then
            MySelect1 = "SELECT * FROM DatiFatture"
            objCommand82 = New MySqlCommand(MySelect1, objConnection)
            objReader12 = objCommand82.ExecuteReader
            objReader12.Read()
            ' Columns are read by position, starting at 1 (column 0 is skipped). Inserting or
            ' reordering columns in DatiFatture would silently shift every field.
            RagSoc = objReader12(1).ToString
            Note = objReader12(2).ToString
            Nome = objReader12(3).ToString
            Arancella = objReader12(4).ToString
            F3b = objReader12(5).ToString
            F4 = objReader12(6).ToString
            Partitaiva = objReader12(7).ToString
            CodiceFiscale = objReader12(8).ToString
            Reg = objReader12(9).ToString
            logo = objReader12(10).ToString

            objReader12.Close()
        End If
        ' The header is stored as a per-receipt copy, so later changes to DatiFatture do not alter
        ' receipts already saved. Variable names do not match the columns they fill: RagSoc goes
        ' to Nome, Note to Via, Nome to N, Arancella to CAP, F3b to Citta and F4 to Stato.
        MySelect1 = "UPDATE IntestazioneRicevutaFiscale SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & check & ""
        objCommand2 = New MySqlCommand(MySelect1, objConnection)
        objCommand2.Parameters.AddWithValue("@Nome", RagSoc)
        objCommand2.Parameters.AddWithValue("@Via", Note)
        objCommand2.Parameters.AddWithValue("@N", Nome)
        objCommand2.Parameters.AddWithValue("@CAP", Arancella)
        objCommand2.Parameters.AddWithValue("@Citta", F3b)
        objCommand2.Parameters.AddWithValue("@Stato", F4)
        objCommand2.Parameters.AddWithValue("@Piva", Partitaiva)
        objCommand2.Parameters.AddWithValue("@CF", CodiceFiscale)
        objCommand2.Parameters.AddWithValue("@Reg", Reg)
        objCommand2.Parameters.AddWithValue("@Logo", logo)
        objAdapter01 = objCommand2.ExecuteScalar

        '' CLIENTE

        MySelect1 = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        ' CLIENTE is indexed by ComboBox8's selected index. A SelectedIndex of -1 or an index
        ' outside CLIENTE throws before any query runs.
        objCommand0c = New MySqlCommand(MySelect1, objConnection)
        objReader70 = objCommand0c.ExecuteReader
        objReader70.Read()
        NumRecord = objReader70(0)
        objReader70.Close()
        ' The registry record is used only when it exists and CheckBox2 is ticked. In every other
        ' case, including an unticked box with a valid client, the Else branch saves the client
        ' data typed on the form.
        If NumRecord = 1 And CheckBox2.Checked = True Then
            MySelect1 = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            objCommand = New MySqlCommand(MySelect1, objConnection)
            objReader2 = objCommand.ExecuteReader
            objReader2.Read()
            ' Anagrafica is also read by position: 1 gives the company name, 2 the first name, 3
            ' the surname, 4 CF, 7 city, 8 street, 9 N, 10 CAP, 11 Stato, 17 Piva, and 31 fills
            ' the Provincia column.
            RagSoc = objReader2(1).ToString
            Cognome = objReader2(3).ToString
            Nome = objReader2(2).ToString
            Note = objReader2(8).ToString
            F1 = objReader2(9).ToString
            F2 = objReader2(10).ToString
            F3b = objReader2(7).ToString
            Partitaiva = objReader2(17).ToString
            CodiceFiscale = objReader2(4).ToString
            RiferimentoCliente = objReader2(31).ToString
            F4 = objReader2(11).ToString

            objReader2.Close()

            Azienda = ""

            ' RadioButton1 selects the code stored in Intestazione: "R" when checked, "CN"
            ' otherwise.
            If RadioButton1.Checked = True Then
                Azienda = "R"
            Else
                Azienda = "CN"
            End If

            MySelect1 = "UPDATE ClienteRicevutaFiscale SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & check & ""
            objCommand = New MySqlCommand(MySelect1, objConnection)
            objCommand.Parameters.AddWithValue("@RagSociale", RagSoc)
            objCommand.Parameters.AddWithValue("@Cognome", Cognome)
            objCommand.Parameters.AddWithValue("@Nome", Nome)
            objCommand.Parameters.AddWithValue("@Via", Note)
            objCommand.Parameters.AddWithValue("@N", F1)
            objCommand.Parameters.AddWithValue("@CAP", F2)
            objCommand.Parameters.AddWithValue("@Citta", F3b)
            objCommand.Parameters.AddWithValue("@Piva", Partitaiva)
            objCommand.Parameters.AddWithValue("@CF", CodiceFiscale)
            objCommand.Parameters.AddWithValue("@Stato", F4)
            objCommand.Parameters.AddWithValue("@Provincia", RiferimentoCliente)
            objCommand.Parameters.AddWithValue("@Intestazione", Azienda)
            objAdapter3 = objCommand.ExecuteScalar
        Else
            ' The user sees this warning before the form's text boxes are used, so the stored
            ' client copy matches the screen rather than the registry.
            MsgBox("La Ricevuta Fiscale sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation, Nothing)
            RagSoc = TextBox20.Text
            Cognome = TextBox19.Text
            Nome = TextBox21.Text
            Note = TextBox4.Text
            F1 = TextBox5.Text
            F2 = TextBox7.Text
            F3b = TextBox3.Text
            Partitaiva = TextBox8.Text
            CodiceFiscale = TextBox9.Text
            RiferimentoCliente = TextBox22.Text
            F4 = TextBox18.Text
            Azienda = ""
            If RadioButton1.Checked = True Then
                Azienda = "R"
            Else
                Azienda = "CN"
            End If

            ' This is the same statement as in the registry branch, so both paths fill the same
            ' columns. Only the source of the values differs.
            MySelect1 = "UPDATE ClienteRicevutaFiscale SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & check & ""
            objCommand = New MySqlCommand(MySelect1, objConnection)
            objCommand.Parameters.AddWithValue("@RagSociale", RagSoc)
            objCommand.Parameters.AddWithValue("@Cognome", Cognome)
            objCommand.Parameters.AddWithValue("@Nome", Nome)
            objCommand.Parameters.AddWithValue("@Via", Note)
            objCommand.Parameters.AddWithValue("@N", F1)
            objCommand.Parameters.AddWithValue("@CAP", F2)
            objCommand.Parameters.AddWithValue("@Citta", F3b)
            objCommand.Parameters.AddWithValue("@Piva", Partitaiva)
            objCommand.Parameters.AddWithValue("@CF", CodiceFiscale)
            objCommand.Parameters.AddWithValue("@Stato", F4)
            objCommand.Parameters.AddWithValue("@Provincia", RiferimentoCliente)
            objCommand.Parameters.AddWithValue("@Intestazione", Azienda)
            objAdapter3 = objCommand.ExecuteScalar
        End If


        ' Line items are replaced rather than merged. All old rows for this receipt are deleted,
        ' and each grid row is inserted fresh below, so removed grid rows disappear from the
        ' database too.
        MySelect1 = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & check & ""
        objCommand1 = New MySqlCommand(MySelect1, objConnection)
        objAdapter0 = objCommand1.ExecuteScalar

        '' CONTENUTO

        Dim riga As Integer
        Dim Imp As Double
        Dim NUM, SCONTO As String
        Dim Descrizione, Codice As String
        Dim F3 As String
        Dim NomeCliente As String
        Dim BancaCliente, Citta, Via As String

        ' Each grid row becomes one ContenutoRicevutaFiscale row. Cells 1, 4, 7 and 9 have
        ' ToString called on them, so an empty (Nothing) value there throws and stops the save
        ' partway.
        For riga = 0 To DataGridView1.RowCount - 1
            Descrizione = DataGridView1.Rows(riga).Cells(3).Value
            Codice = DataGridView1.Rows(riga).Cells(0).Value
            ' Commas are turned into dots so that decimals typed in comma style reach MySQL as
            ' dot-decimal text; for example "2,5" is sent as "2.5".
            NUM = DataGridView1.Rows(riga).Cells(1).Value.ToString.Replace(",", ".")
            Via = DataGridView1.Rows(riga).Cells(2).Value
            SCONTO = DataGridView1.Rows(riga).Cells(4).Value.ToString.Replace(",", ".")
            F3 = DataGridView1.Rows(riga).Cells(9).Value.ToString.Replace(",", ".")

            BancaCliente = DataGridView1.Rows(riga).Cells(6).Value
            Citta = DataGridView1.Rows(riga).Cells(7).Value.ToString.Replace(",", ".")
            NomeCliente = DataGridView1.Rows(riga).Cells(2).Value

            ' Cell 6 is divided by 100 to give the stored rate. For example, 22 gives 0.22; under
            ' a comma-decimal culture CStr yields "0,22", which the Replace turns into "0.22".
            Imp = DataGridView1.Rows(riga).Cells(6).Value / 100
            F3b = CStr(Imp)
            F3b = F3b.Replace(",", ".")

            ' Parameter names do not match the variables: Un receives cell 0, PrezzoUni receives
            ' cell 4, Sconto receives cell 7, and CODICE receives cell 2.
            MySelect1 = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & check & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            objCommand1 = New MySqlCommand(MySelect1, objConnection)
            objCommand1.Parameters.AddWithValue("@Descrizione", Descrizione)
            objCommand1.Parameters.AddWithValue("@Un", Codice)
            objCommand1.Parameters.AddWithValue("@Quantita", NUM)
            objCommand1.Parameters.AddWithValue("@PrezzoUni", SCONTO)
            objCommand1.Parameters.AddWithValue("@AliquotaIVA", F3b)
            objCommand1.Parameters.AddWithValue("@Sconto", Citta)
            ' If() substitutes an empty string when cell 2 holds Nothing, so CODICE is never sent
            ' as a missing value.
            objCommand1.Parameters.AddWithValue("@CODICE", If(NomeCliente, ""))
            objCommand1.Parameters.AddWithValue("@Prez3", F3)
            objAdapter0 = objCommand1.ExecuteScalar
        Next



        ' Table01 keeps one extra text value per receipt, keyed by the ID written as text in
        ' CampoA7. The count decides below whether that value is updated or inserted.
        MySelect1 = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & check & "'"

        objCommand01 = New MySqlCommand(MySelect1, objConnection)
        objReader70 = objCommand01.ExecuteReader
        objReader70.Read()
        countNumero = objReader70(0)
        objReader70.Close()

        ' When a row exists, CampoA8 is overwritten with TextBox23's text; otherwise a new row is
        ' inserted with that text.
        If countNumero > 0 Then
            Dim F3c As String
            F3c = TextBox23.Text
            MySelect1 = "UPDATE Table01 SET CampoA8=@CampoA8 WHERE CampoA7='" & check & "'"
            objCommand1 = New MySqlCommand(MySelect1, objConnection)
            objCommand1.Parameters.AddWithValue("@CampoA8", F3c)
            objAdapter2 = objCommand1.ExecuteScalar
        Else
            Dim F3c As String
            F3c = TextBox23.Text
            MySelect1 = "INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('" & check & "',@CampoA8)"
            objCommand1 = New MySqlCommand(MySelect1, objConnection)
            objCommand1.Parameters.AddWithValue("@CampoA8", F3c)
            objAdapter2 = objCommand1.ExecuteScalar

        End If
        ' ComboBox6's visibility decides what Table03RF holds. When visible, its text and
        ' TextBox13 are saved; when hidden, both columns are blanked. Being UPDATEs only, these
        ' statements change nothing if no row has CODICE equal to the ID.
        If ComboBox6.Visible = True Then
            Dim F3e, Note2 As String

            F3e = ""
            Note2 = ""
            F3e = ComboBox6.Text
            Note2 = TextBox13.Text
            MySelect1 = "UPDATE Table03RF SET CampoA1=@CampoA1, Note1=@Note1 WHERE CODICE='" & check & "'"
            objCommand1a = New MySqlCommand(MySelect1, objConnection)
            objCommand1a.Parameters.AddWithValue("@CampoA1", F3e)
            objCommand1a.Parameters.AddWithValue("@Note1", Note2)
            objAdapter1a = objCommand1a.ExecuteScalar
        Else
            Dim F3e, Note2 As String

            ' Both values are empty strings here, so the quoted literals in the SQL text hold
            ' nothing.
            F3e = ""
            Note2 = ""
            MySelect1 = "UPDATE Table03RF SET CampoA1='" & F3e & "', Note1='" & Note2 & "' WHERE CODICE='" & check & "'"
            objCommand1a = New MySqlCommand(MySelect1, objConnection)
            objAdapter1a = objCommand1a.ExecuteScalar
        End If


        ' OPERAZIONI
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is still open at this point. This check only matters if the
            ' connection was closed between the earlier steps.
            objConnection.Open()
        End If
        Dim Testo As String
        Testo = Principale.TextBox6.Text
        ' The date comes from Principale.DataMySql with "D". The time is that date followed by the
        ' hour, minute and second without zero padding, so 9:05:03 is written as 9:5:3.
        MySelect1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" + Principale.DataMySql(Now.Date, "D") + "','" + Principale.DataMySql(Now.Date, "D") + " " + CStr(Now.Hour) + ":" + CStr(Now.Minute) + ":" + CStr(Now.Second) + "',@Testo,@Utente);"
        objCommand6 = New MySqlCommand(MySelect1, objConnection)
        ' The log entry names the receipt by number and year. The user is taken from
        ' Principale.TextBox6.
        objCommand6.Parameters.AddWithValue("@Testo", "Modificata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        objCommand6.Parameters.AddWithValue("@Utente", Testo)
        objAdapter6 = objCommand6.ExecuteScalar

        ' The second identical check finds the connection already closed and does nothing.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' A non-zero Err.Number shows a message and appends a line to Error.log in the
        ' application's startup folder. The line holds day/month/year, hour:minute, the error
        ' number, Erl, the form name and the description.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString() & "/" + System.DateTime.Now.Month.ToString() & "/" + System.DateTime.Now.Year.ToString() + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf) 'Write to logfile
        End If
    End Sub
#End Region

#Region "Eventi"

    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (code 8) and the comma (code 44) get through; every other key is
        ' swallowed by setting Handled. Pasted text is not filtered by this handler.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A click on any of the three amount boxes empties the box clicked, and only while it shows
    ''' exactly "0,00".
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' TextBox16 and TextBox17 below use the same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the placeholder "0,00" on click lets the user type a new amount without deleting it
    ''' first.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every keypress means the year can only be changed by picking from the list, so
    ''' ComboBox1's text always comes from its items.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' "Selezionare" is the prompt entry, so picking it leaves everything unchanged. Any real year
    ''' enables month selection and refills it through riempimesi.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True

            riempimesi()

            ' The receipt number is cleared and locked after a year change because emettifattura
            ' looks up a receipt by number and year together. A number chosen under the old year
            ' would point at a different receipt or none.
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub


#End Region
End Class
