Imports MySql.Data.MySqlClient

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Issues one receipt. It writes, in order: the receipt row, the VAT rates, the shop
    ''' header, the customer, the item lines, the time and comment row, the optional item list
    ''' with notes, and then the operation log. Every child row except the last three depends on
    ''' the ID read back after the first insert.
    ''' </summary>
    Private Sub emettifattura()
        Dim Anno As Integer
        Dim tot As Double
        Dim Paese As String, CF As String, Valuta As String
        Dim objCommand As MySqlCommand
        Dim objCommand0 As MySqlCommand
        Dim objCommand2 As MySqlCommand
        Dim objCommand120 As MySqlCommand
        Dim objCommand111 As MySqlCommand
        Dim objCommand20 As MySqlCommand
        Dim objCommand15 As MySqlCommand
        Dim Ragione As String
        Dim objDataReader1 As MySqlDataReader
        Dim objDataReader0 As MySqlDataReader
        Dim ObjdataAdapter1 As MySqlDataAdapter
        Dim Giorno As Integer
        Dim newImmediata As Integer
        Dim objDataReader3 As MySqlDataReader
        Dim Logo As String
        Dim Mese As Integer
        Dim Variabile As String
        Dim RagioneSOC As String
        Dim scri As MySqlDataReader
        Dim CLIEN As Integer
        Dim NumIntestazione
        Dim FattN1 As Integer
        Dim Oracom As String
        Dim objCommand1 As MySqlCommand
        Dim objDataAdapter114 As MySqlDataAdapter
        Dim PIV As String
        Dim Fatt As String
        Dim REG As String
        Dim objCommand16 As MySqlCommand
        Dim objDataAdapter11 As MySqlDataAdapter
        Dim objDataAdapter14 As MySqlDataAdapter
        Dim objDataAdapter15 As MySqlDataAdapter
        Dim Lingua As String
        Dim Destinazione As String
        Dim objCommand110 As MySqlCommand
        Dim objDataReader111 As MySqlDataReader
        Dim objCommand19 As MySqlCommand
        Dim objCommand18 As MySqlCommand
        Dim objDataReader2 As MySqlDataReader
        Dim PRO
        Dim objDataAdapter17 As MySqlDataAdapter
        Dim objCommand13AA As MySqlCommand
        Dim objDataAdapter13AA As MySqlDataAdapter
        Dim Aliq As String
        Dim objCommand13 As MySqlCommand
        Dim CODICE As String
        Dim ObjdataAdapter3 As MySqlDataAdapter
        Dim Pre As String
        Dim prezzoI As String
        Dim Quntita As String
        Dim Sconto As String
        Dim UM As String
        Dim Tota As String
        Dim newPassaggioART
        Dim objCommand21 As MySqlCommand
        Dim objCommand12 As MySqlCommand
        Dim objCommand22 As MySqlCommand
        Dim objDataReaderART As MySqlDataReader
        Dim objDataAdapter09 As MySqlDataAdapter
        Dim objDataAdapter110 As MySqlDataAdapter

        ' Each statement commits on its own. An exception midway leaves the rows already
        ' inserted in place, and Immediata is not reset.
        Try
            RagioneSOC = ""
            Destinazione = ""
            Variabile = ""
            Paese = ""
            Valuta = ""
            Lingua = ""
            PIV = ""
            CF = ""
            REG = ""
            Logo = ""

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' Both values come straight from the text boxes. A non-numeric number or an
            ' unreadable date throws here, before anything is written.
            FattN1 = TextBox1.Text
            Dim Data1 As Date = TextBox2.Text
            Giorno = Data1.Day
            Mese = Data1.Month
            Anno = Data1.Year

            objCommand = New MySqlCommand("INSERT INTO RicevuteFiscali (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (@Numero,@Giorno,@Mese,@Anno,@Pagamento,@ST,@SIN,@SIM,@ARTIVA)", objConnection)
            objCommand.Parameters.AddWithValue("@Numero", TextBox1.Text)
            objCommand.Parameters.AddWithValue("@Giorno", Giorno)
            objCommand.Parameters.AddWithValue("@Mese", Mese)
            objCommand.Parameters.AddWithValue("@Anno", Anno)
            objCommand.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
            objCommand.Parameters.AddWithValue("@ST", TextBox15.Text)
            objCommand.Parameters.AddWithValue("@SIN", TextBox16.Text)
            objCommand.Parameters.AddWithValue("@SIM", TextBox17.Text)
            ' ARTIVA first gets the combo text. When ComboBox6 is visible, it is later
            ' replaced by the ID of the Table03RF row.
            objCommand.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
            objDataAdapter11 = objCommand.ExecuteScalar()

            ' The receipt's ID is found again by Numero and Anno, so that pair must match
            ' exactly one row. If several match, the first row read is used. If none match,
            ' reading column 0 throws and control goes to the Catch. From here on, FattN1
            ' holds this ID, not the receipt number, and every child row is keyed by it.
            objCommand0 = New MySqlCommand("SELECT ID FROM RicevuteFiscali WHERE Numero=@Numero AND Anno=@Anno", objConnection)
            objCommand0.Parameters.AddWithValue("@Numero", TextBox1.Text)
            objCommand0.Parameters.AddWithValue("@Anno", Anno)
            objDataReader0 = objCommand0.ExecuteReader()
            objDataReader0.Read()
            FattN1 = objDataReader0(0)
            objDataReader0.Close()

            objCommand2 = New MySqlCommand("SELECT count(*) FROM DatiFatture", objConnection)
            objDataReader1 = objCommand2.ExecuteReader()
            objDataReader1.Read()
            NumIntestazione = objDataReader1(0)
            objDataReader1.Close()

            ' The shop header is copied only when DatiFatture has exactly one row. Otherwise
            ' empty strings are stored. The locals carry columns by position, not by name:
            ' column 5, held in Valuta, goes to Citta.
            If NumIntestazione = 1 Then

                objCommand110 = New MySqlCommand("SELECT * FROM DatiFatture", objConnection)
                objDataReader111 = objCommand110.ExecuteReader()
                objDataReader111.Read()

                RagioneSOC = objDataReader111(1).ToString()
                Destinazione = objDataReader111(2).ToString()
                Variabile = objDataReader111(3).ToString()
                Paese = objDataReader111(4).ToString()
                Valuta = objDataReader111(5).ToString()
                Lingua = objDataReader111(6).ToString()
                PIV = objDataReader111(7).ToString()
                CF = objDataReader111(8).ToString()
                REG = objDataReader111(9).ToString()
                Logo = objDataReader111(10).ToString()

                objDataReader111.Close()
            End If

            ' The four VAT rates are copied from the main form as text for this receipt.
            objCommand20 = New MySqlCommand("INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,@IVA1,@IVA2,@IVA3,@IVA4)", objConnection)
            objCommand20.Parameters.AddWithValue("@IDFattura", FattN1)
            objCommand20.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
            objCommand20.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
            objCommand20.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
            objCommand20.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
            objDataAdapter15 = objCommand20.ExecuteScalar()

            objCommand120 = New MySqlCommand("INSERT INTO IntestazioneRicevutaFiscale(Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)", objConnection)
            objCommand120.Parameters.AddWithValue("@Fattura", FattN1)
            objCommand120.Parameters.AddWithValue("@Nome", RagioneSOC)
            objCommand120.Parameters.AddWithValue("@Via", Destinazione)
            objCommand120.Parameters.AddWithValue("@N", Variabile)
            objCommand120.Parameters.AddWithValue("@CAP", Paese)
            objCommand120.Parameters.AddWithValue("@Citta", Valuta)
            objCommand120.Parameters.AddWithValue("@Stato", Lingua)
            objCommand120.Parameters.AddWithValue("@Piva", PIV)
            objCommand120.Parameters.AddWithValue("@CF", CF)
            objCommand120.Parameters.AddWithValue("@Reg", REG)
            objCommand120.Parameters.AddWithValue("@Logo", Logo)
            objDataAdapter14 = objCommand120.ExecuteScalar()


            Dim idA As String
            idA = ""

            ' With Immediata at 0, ComboBox1 must have a selection. A SelectedIndex of -1 is
            ' outside CLIENTE and throws. Any other Immediata value looks up ID 0.
            If Immediata = 0 Then

                idA = CLIENTE(ComboBox1.SelectedIndex)

            Else

                idA = 0

            End If

            ' The customer is copied from Anagrafica only if exactly one row has that ID.
            ' Otherwise the text boxes on the form are used.
            objCommand15 = New MySqlCommand("SELECT count(*) FROM Anagrafica WHERE ID=@ID", objConnection)
            objCommand15.Parameters.AddWithValue("@ID", idA)
            scri = objCommand15.ExecuteReader()
            scri.Read()
            CLIEN = scri(0)
            scri.Close()

            If CLIEN = 1 Then

                ' Anagrafica is read by column position, so a change in that table's column
                ' order shifts every field written below. Column 7 goes to Città and column 11
                ' goes to Stato.
                objCommand19 = New MySqlCommand("SELECT * FROM Anagrafica WHERE ID=@ID", objConnection)
                objCommand19.Parameters.AddWithValue("@ID", idA)
                objDataReader2 = objCommand19.ExecuteReader()
                objDataReader2.Read()

                Fatt = objDataReader2(1).ToString()
                Ragione = objDataReader2(2).ToString()
                RagioneSOC = objDataReader2(3).ToString()
                Destinazione = objDataReader2(8).ToString()
                Variabile = objDataReader2(9).ToString()
                Paese = objDataReader2(10).ToString()
                Valuta = objDataReader2(7).ToString()
                PIV = objDataReader2(17).ToString()
                CF = objDataReader2(4).ToString()
                PRO = objDataReader2(31).ToString()
                Lingua = objDataReader2(11).ToString()

                objDataReader2.Close()

                Dim REAL As Object = ""
                ' Intestazione is "R" when RadioButton1 is checked and "CN" otherwise. In this
                ' branch only, an Immediata of 1 with TextBox20 filled also gives "R".
                If RadioButton1.Checked = True Then
                    REAL = "R"
                Else
                    REAL = "CN"
                    If Immediata = 1 And TextBox20.Text <> "" Then
                        REAL = "R"
                    End If
                End If


                'inserisco il cliente per ogni ricevuta
                objCommand18 = New MySqlCommand("INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)", objConnection)
                objCommand18.Parameters.AddWithValue("@Fattura", FattN1)
                objCommand18.Parameters.AddWithValue("@RagSociale", Fatt)
                objCommand18.Parameters.AddWithValue("@Cognome", Ragione)
                objCommand18.Parameters.AddWithValue("@Nome", RagioneSOC)
                objCommand18.Parameters.AddWithValue("@Via", Destinazione)
                objCommand18.Parameters.AddWithValue("@N", Variabile)
                objCommand18.Parameters.AddWithValue("@CAP", Paese)
                objCommand18.Parameters.AddWithValue("@Citta", Valuta)
                objCommand18.Parameters.AddWithValue("@Piva", PIV)
                objCommand18.Parameters.AddWithValue("@CF", CF)
                objCommand18.Parameters.AddWithValue("@Stato", Lingua)
                objCommand18.Parameters.AddWithValue("@Provincia", PRO)
                objCommand18.Parameters.AddWithValue("@Intestazione", REAL)
                objDataAdapter17 = objCommand18.ExecuteScalar()
            Else

                ' The warning appears only when idA is 0. The receipt is then issued from the
                ' text boxes.
                If idA = 0 Then MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La Ricevuta Fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

                Dim REAL As Object = ""
                If RadioButton1.Checked = True Then
                    REAL = "R"
                Else
                    REAL = "CN"
                End If
                objCommand13AA = New MySqlCommand("INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)", objConnection)
                objCommand13AA.Parameters.AddWithValue("@Fattura", FattN1)
                objCommand13AA.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
                objCommand13AA.Parameters.AddWithValue("@Cognome", TextBox19.Text)
                objCommand13AA.Parameters.AddWithValue("@Nome", TextBox21.Text)
                objCommand13AA.Parameters.AddWithValue("@Via", TextBox4.Text)
                objCommand13AA.Parameters.AddWithValue("@N", TextBox5.Text)
                objCommand13AA.Parameters.AddWithValue("@CAP", TextBox7.Text)
                objCommand13AA.Parameters.AddWithValue("@Citta", TextBox3.Text)
                objCommand13AA.Parameters.AddWithValue("@Piva", TextBox8.Text)
                objCommand13AA.Parameters.AddWithValue("@CF", TextBox9.Text)
                objCommand13AA.Parameters.AddWithValue("@Stato", TextBox18.Text)
                objCommand13AA.Parameters.AddWithValue("@Provincia", TextBox22.Text)
                objCommand13AA.Parameters.AddWithValue("@Intestazione", REAL)
                objDataAdapter13AA = objCommand13AA.ExecuteScalar

            End If



            Dim DS As String
            ' Every grid row is inserted, including any blank new-row line the grid shows.
            ' That row would fail on the ToString calls below.
            For cont1 = 0 To DataGridView1.RowCount - 1
                'inserisco ogni riga presente nella dataGrid

                DS = DataGridView1.Rows(cont1).Cells(3).Value
                UM = DataGridView1.Rows(cont1).Cells(0).Value
                ' Decimal commas become dots before the value is sent as text, so "12,50" is
                ' stored as "12.50". Cells 1, 4, 7 and 9 must not be empty, because ToString
                ' on an empty cell throws.
                Quntita = DataGridView1.Rows(cont1).Cells(1).Value.ToString.Replace(",", ".")
                CODICE = DataGridView1.Rows(cont1).Cells(2).Value
                Pre = DataGridView1.Rows(cont1).Cells(4).Value.ToString.Replace(",", ".")
                prezzoI = DataGridView1.Rows(cont1).Cells(9).Value.ToString.Replace(",", ".")
                Aliq = DataGridView1.Rows(cont1).Cells(6).Value
                Sconto = DataGridView1.Rows(cont1).Cells(7).Value.ToString.Replace(",", ".")

                ' The VAT rate in cell 6 is stored as a fraction. For example, 22 becomes
                ' 0.22. Under a comma culture the string form is "0,22", which the next lines
                ' turn into "0.22".
                tot = DataGridView1.Rows(cont1).Cells(6).Value / 100
                Tota = tot
                Tota = Tota.Replace(",", ".")

                objCommand13 = New MySqlCommand("INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)", objConnection)
                objCommand13.Parameters.AddWithValue("@Fattura", FattN1)
                objCommand13.Parameters.AddWithValue("@Descrizione", DS)
                objCommand13.Parameters.AddWithValue("@Un", UM)
                objCommand13.Parameters.AddWithValue("@Quantita", Quntita)
                objCommand13.Parameters.AddWithValue("@PrezzoUni", Pre)
                objCommand13.Parameters.AddWithValue("@AliquotaIVA", Tota)
                objCommand13.Parameters.AddWithValue("@Sconto", Sconto)
                objCommand13.Parameters.AddWithValue("@CODICE", CODICE)
                objCommand13.Parameters.AddWithValue("@Prez3", prezzoI)
                ObjdataAdapter3 = objCommand13.ExecuteScalar()

            Next cont1


            ' The highest ID in RicevuteFiscali is taken as this receipt's ID. It keys the
            ' Table01 and Table03RF rows and the ARTIVA update, so those rows link to the
            ' latest receipt row, not to FattN1.
            objCommand16 = New MySqlCommand("SELECT max(ID) FROM RicevuteFiscali", objConnection)
            objDataReader3 = objCommand16.ExecuteReader()
            objDataReader3.Read()
            newImmediata = objDataReader3(0)
            objDataReader3.Close()

            Oracom = TextBox23.Text
            'Scrivo la ora e i commenti della fattura
            objCommand111 = New MySqlCommand("INSERT INTO Table01 (CampoA7,CampoA8) VALUES (@CampoA7,@CampoA8)", objConnection)
            ' The new receipt ID is stored as text alongside the time and comment in
            ' TextBox23.
            objCommand111.Parameters.AddWithValue("@CampoA7", CStr(newImmediata))
            objCommand111.Parameters.AddWithValue("@CampoA8", Oracom)
            ObjdataAdapter1 = objCommand111.ExecuteScalar()

            'scrivo elenco articoli
            If ComboBox6.Visible = True Then

                Dim DatoArticoli As String
                DatoArticoli = ""
                Dim Note1 = ""

                DatoArticoli = ComboBox6.Text

                ' Typographic apostrophes become plain ones. The text box itself is changed
                ' too, not only the saved note.
                TextBox13.Text = TextBox13.Text.Replace("’", "'")
                Note1 = TextBox13.Text

                objCommand12 = New MySqlCommand("INSERT INTO Table03RF (Codice,CampoA1,Note1) VALUES (@Codice,@CampoA1,@Note1)", objConnection)
                objCommand12.Parameters.AddWithValue("@Codice", newImmediata.ToString)
                objCommand12.Parameters.AddWithValue("@CampoA1", DatoArticoli)
                objCommand12.Parameters.AddWithValue("@Note1", Note1)
                objDataAdapter09 = objCommand12.ExecuteScalar()

                ' The Table03RF row is found again by Codice. If several rows share it, the
                ' first one read is used.
                objCommand21 = New MySqlCommand("SELECT ID FROM Table03RF WHERE Codice=@Codice", objConnection)
                objCommand21.Parameters.AddWithValue("@Codice", CStr(newImmediata))
                objDataReaderART = objCommand21.ExecuteReader()
                objDataReaderART.Read()
                newPassaggioART = objDataReaderART(0)
                objDataReaderART.Close()

                ' This overwrites the ARTIVA value written at insert with the new Table03RF
                ' ID, as text.
                objCommand22 = New MySqlCommand("UPDATE RicevuteFiscali SET ARTIVA=@ARTIVA WHERE ID=@ID", objConnection)
                objCommand22.Parameters.AddWithValue("@ARTIVA", newPassaggioART.ToString)
                objCommand22.Parameters.AddWithValue("@ID", newImmediata)
                objDataAdapter110 = objCommand22.ExecuteScalar()

            End If

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' The user recorded in the log is whatever the main form's TextBox6 holds.
            Dim Operazione = Principale.TextBox6.Text

            objCommand1 = New MySqlCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);", objConnection)
            objCommand1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
            ' Hour, minute and second are not zero-padded, so 9:05:07 is written as "9:5:7".
            objCommand1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            objCommand1.Parameters.AddWithValue("@Testo", "Emessa la Ricevuta Fiscale N°" & TextBox1.Text & " del " & TextBox2.Text)
            objCommand1.Parameters.AddWithValue("@Utente", Operazione)
            objDataAdapter114 = objCommand1.ExecuteScalar()


            If objConnection.State = ConnectionState.Open Then objConnection.Close()


            If objConnection.State = ConnectionState.Open Then objConnection.Close()


            ' Runs only after every step succeeds, so the next receipt again takes its
            ' customer from ComboBox1.
            Immediata = 0


            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
                        "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim sFileName As String = _
                    System.Windows.Forms.Application.StartupPath & "\Error.log"
                System.IO.File.AppendAllText(sFileName, _
                    System.DateTime.Now.Day.ToString() & "/" & _
                    System.DateTime.Now.Month.ToString() & "/" & _
                    System.DateTime.Now.Year.ToString() & _
                    " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & _
                    " - Error Number: " & Err.Number & " Line:" & _
                    Erl & " in Form " & Me.Name.ToString() & _
                    " - Descrizione Tecnica: " & Err.Description & _
                    vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' In a Catch, Err is filled from the exception. The message is shown and a dated
            ' line is appended to Error.log in the startup folder, and only when Err.Number is
            ' not zero.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
                        "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim sFileName As String = _
                    System.Windows.Forms.Application.StartupPath & "\Error.log"
                System.IO.File.AppendAllText(sFileName, _
                    System.DateTime.Now.Day.ToString() & "/" & _
                    System.DateTime.Now.Month.ToString() & "/" & _
                    System.DateTime.Now.Year.ToString() & _
                    " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & _
                    " - Error Number: " & Err.Number & " Line:" & _
                    Erl & " in Form " & Me.Name.ToString() & _
                    " - Descrizione Tecnica: " & Err.Description & _
                    vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) are accepted. The comma is kept, because
        ' ST, SIN and SIM are sent as typed, without the comma-to-dot step used for item
        ' lines.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key filter as TextBox15, for the SIN amount.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key filter as TextBox15, for the SIM amount.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub InsFattura_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()
    End Sub

End Class
