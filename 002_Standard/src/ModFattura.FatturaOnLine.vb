' Saves an edited invoice to the online MySQL invoice database and manages the form controls that
' feed it. UpFatturaOnLine inserts a Fatture row, reads back its ID, then writes the customer, the
' grid lines, a key row and, optionally, a notes row, all keyed by that ID inside one transaction.
' SbloccaFattureOnline clears the lock flag for the current Circuito. The split-payment handlers
' append a zero-price line whose amount is the VAT summed by SommaIva and subtract it from the
' totals grid. Both database methods build their connection from the settings text boxes on
' Principale.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        ' Swallowing every keystroke means the combo can change only by picking an item from its
        ' list, never by typed text.
        e.Handled = True
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' The Text of ComboBox10 is also saved as Numerazione in UpFatturaOnLine, so the list
        ' refilled here depends on it.
        riempicombofatture()
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' Three cases decide RadioButton1 or RadioButton2, which UpFatturaOnLine stores as
        ' Intestazione "R" or "CN": all three fields filled shows the choice to the user.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        Else
            ' TextBox20 filled but TextBox19 or TextBox21 empty forces RadioButton1, so the
            ' customer is saved with "R".
            If TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
                PictureBox3.Visible = False
                Label28.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton1.Checked = True
            Else
                ' Reached when TextBox20 is empty; RadioButton2 is forced, so the customer is
                ' saved with "CN".
                PictureBox3.Visible = False
                Label28.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                RadioButton2.Checked = True
            End If
        End If


        controlloradiobutton()
    End Sub

    Private Sub ComboBox2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' With Resume Next, a non-numeric TextBox14 or TextBox12 makes the conversion fail, the
        ' variable keeps 0 and execution goes on to the check.
        On Error Resume Next
        Dim prezzirigalordi As Double
        Dim precedentirigalordi As Double
        prezzirigalordi = CType(TextBox14.Text, Double)
        precedentirigalordi = CType(TextBox12.Text, Double)
        ' Button5 is enabled only when every required field is filled and TextBox14 is not above
        ' TextBox12, unless TextBox12 is negative; e.g. 50 against 40 disables it, 50 against -1
        ' enables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (prezzirigalordi <= precedentirigalordi Or precedentirigalordi < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Inserisce i dati della fattura appena modificata e conseguentemente anche quelli della tabella ContenutoFattura
    ''' </summary>
    Private Sub UpFatturaOnLine()
        Dim mycommand As MySqlCommand
        Dim myread As MySqlDataReader
        Dim adapter As MySqlDataAdapter
        Dim mystringa, MyStrCliente, MyStrRighe, MyStrTable As String
        Dim Fattura As Integer
        Dim Anno As Integer
        Dim Negindex As Integer
        Dim manipolazione As String
        Dim IDFATTURA As Integer
        Dim Manipolazione1 As String
        Dim ModificaTipo As String
        ' Server, database, user and password are all read from text boxes on Principale at each
        ' call, so changes there apply on the next save.
        Dim MyConnectionStringCF As String = "Data Source=" + Principale.TextBoxDominioFatture.Text + ";" + "Database=" + Principale.TextBoxDataBaseFatture.Text + ";" + "User=" + Principale.TextBoxUserFatture.Text + ";" + "Password=" + Principale.TextBoxPassFatture.Text + ";" + "Connect Timeout=30;"
        Dim SqlConnectionCF As New MySqlConnection(MyConnectionStringCF)
        Dim TransazioneCF As MySqlTransaction = Nothing
        ' Any failure below jumps to ERRORIUVC. The writes run in one transaction, which is rolled
        ' back there, so rows written before the failure do not stay in the database.
        On Error GoTo ERRORIUVC '<------------- GESTIONE ERRORI
        MyStrRighe = ""
        Manipolazione1 = ""
        manipolazione = ""
        MyStrCliente = ""
        mystringa = ""
        Manipolazione1 = ""
        MyStrRighe = ""
        MyStrTable = ""
        Dim VMynumerofatt As Integer

        If SqlConnectionCF.State = ConnectionState.Closed Then
            SqlConnectionCF.Open()
        End If
        If SqlConnectionCF.State = ConnectionState.Closed Then
            SqlConnectionCF.Open()
        End If
        TransazioneCF = SqlConnectionCF.BeginTransaction()
        ' These three assignments convert form text to Integer; non-numeric text raises an error
        ' and jumps straight to ERRORIUVC before anything is written.
        VMynumerofatt = TextBox1.Text
        Fattura = ComboBox9.Text
        Anno = ComboBox1.Text
        Dim ListaCampi As String = ""
        Dim ListaValori As String = ""

        ' Builds one Negozio column per store up to TextBoxNMaxFatture; only the current store
        ' number gets its own index as value, the others '0'. With a maximum of 3 and store 2:
        ' ",Negozio1,Negozio2,Negozio3" and ",'0','2','0'". A maximum below 1 adds no columns.
        For Negindex = 1 To Int(Principale.TextBoxNMaxFatture.Text)
            '-----------------------GESTIONE CAMPI VETTORIALI
            ListaCampi = ListaCampi + ",Negozio" + CStr(Negindex)
            '-----------------------Gestione valori vettoriali
            If Negindex = Int(Principale.TextBoxNegozioFatture.Text) Then
                ListaValori = ListaValori + ",'" + CStr(Negindex) + "'"
            Else
                ListaValori = ListaValori + ",'0'"
            End If
        Next

        ' Operazione is written as the literal 'MOD'; the store columns and values are
        ' concatenated from the loop above, the rest are parameters.
        mystringa = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM" + ",ARTIVA" + ",Numerazione,Circuito,Operazione" + ListaCampi + ") VALUES (@Numero,@Giorno,@Mese,@Anno,@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'MOD'" + ListaValori + ")"


        mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
        mycommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ' Giorno is filled from TextBox1 and Mese from ComboBox9, through the Integer variables
        ' set above.
        mycommand.Parameters.AddWithValue("@Giorno", VMynumerofatt)
        mycommand.Parameters.AddWithValue("@Mese", Fattura)
        mycommand.Parameters.AddWithValue("@Anno", Anno)
        mycommand.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ' Commas are turned into dots so amounts typed with a comma decimal separator reach the
        ' database with a dot.
        mycommand.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
        mycommand.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
        mycommand.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
        mycommand.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        mycommand.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        adapter = mycommand.ExecuteScalar
        ' --------------------------------------------------------------------------------------------------
        ' MODIFICA DEL 05/05/2006 APERTURA DI UN NUOVO COMANDO S
        mystringa = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione AND Circuito=@Circuito"
        mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
        mycommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mycommand.Parameters.AddWithValue("@Anno", Anno)
        mycommand.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        myread = mycommand.ExecuteReader()
        myread.Read()
        ' Fattura now holds the invoice ID rather than the ComboBox9 value, and every later insert
        ' uses it as the foreign key; no matching row makes Item(0) fail and jumps to the handler.
        Fattura = myread.Item(0) 'Recupera l'ID dellla fattura appena inserita.
        myread.Close()
        'FINE MODIFICA DEL 05/05/2006
        ModificaTipo = ""
        If ModificaTipo = "0" Then
        End If
        '----INSERIMENTO RIGHE 'D'
        Dim IntestazionePrivato As Object
        IntestazionePrivato = ""
        ' Mirrors the radio state set in TextBox21_TextChanged: RadioButton1 gives "R", anything
        ' else "CN".
        If RadioButton1.Checked = True Then
            IntestazionePrivato = "R"
        Else
            IntestazionePrivato = "CN"
        End If
        mystringa = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione,@Circuito)"
        mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
        mycommand.Parameters.AddWithValue("@Fattura", Fattura)
        mycommand.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
        mycommand.Parameters.AddWithValue("@Cognome", TextBox19.Text)
        mycommand.Parameters.AddWithValue("@Nome", TextBox21.Text)
        mycommand.Parameters.AddWithValue("@Via", TextBox4.Text)
        mycommand.Parameters.AddWithValue("@N", TextBox5.Text)
        mycommand.Parameters.AddWithValue("@CAP", TextBox7.Text)
        mycommand.Parameters.AddWithValue("@Citta", TextBox3.Text)
        mycommand.Parameters.AddWithValue("@Piva", TextBox8.Text)
        mycommand.Parameters.AddWithValue("@CF", TextBox9.Text)
        mycommand.Parameters.AddWithValue("@Stato", TextBox18.Text)
        mycommand.Parameters.AddWithValue("@Provincia", TextBox22.Text)
        mycommand.Parameters.AddWithValue("@Intestazione", IntestazionePrivato)
        mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        adapter = mycommand.ExecuteScalar
        Dim Descrizione As String = ""
        Dim Um As String = ""
        Dim Prezzo As Double
        Dim Quantità As String = ""
        Dim tipo As String = "" 'Campo facoltativo, in questo caso vale 'N
        Dim ArtIva As String = ""
        Dim PrezzoSConto As String = ""
        Dim Prez3 As String = ""
        Dim Sconto As String = ""
        'AGGIUNGO LE RIGHE SELEZIONATE NELLA GRIGLIA A FATTURA
        For i As Integer = 0 To DataGridView1.RowCount - 1
            '-----------------------CARICO LE VARIABILI DALLA GRIGLIA
            Descrizione = DataGridView1.Rows(i).Cells(3).Value 'Recupera la Descrizione
            tipo = DataGridView1.Rows(i).Cells(0).Value
            Um = DataGridView1.Rows(i).Cells(1).Value 'Recupera il codice U.m
            ArtIva = DataGridView1.Rows(i).Cells(2).Value 'Recupera l'aliquota IVa
            Sconto = DataGridView1.Rows(i).Cells(4).Value 'Recupera lo Sconto
            PrezzoSConto = DataGridView1.Rows(i).Cells(6).Value 'Recupera il Prezzo unitario al netto dello sconto
            Prez3 = DataGridView1.Rows(i).Cells(7).Value
            Quantità = DataGridView1.Rows(i).Cells(9).Value 'Recupera la quantità
            ' Cell 6 is read twice, once as text and once converted to Double; the Double is
            ' turned back into text with commas replaced before binding.
            Prezzo = CType(DataGridView1.Rows(i).Cells(6).Value, Double)
            mystringa = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3" + ") VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Circuito,@Prez3)"



            mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
            ' Each parameter is bound from the variable written on its line, not from the column
            ' of the same name; a Nothing cell value makes .Replace fail and sends control to the
            ' handler.
            mycommand.Parameters.AddWithValue("@Fattura", Fattura)
            mycommand.Parameters.AddWithValue("@Descrizione", Descrizione)
            mycommand.Parameters.AddWithValue("@Un", tipo)
            mycommand.Parameters.AddWithValue("@Quantita", Um.Replace(",", "."))
            mycommand.Parameters.AddWithValue("@PrezzoUni", Sconto.Replace(",", "."))
            mycommand.Parameters.AddWithValue("@AliquotaIVA", Prezzo.ToString.Replace(",", "."))
            mycommand.Parameters.AddWithValue("@Sconto", Prez3.Replace(",", "."))
            mycommand.Parameters.AddWithValue("@CODICE", ArtIva)
            mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            mycommand.Parameters.AddWithValue("@Prez3", Quantità.Replace(",", "."))
            adapter = mycommand.ExecuteScalar

        Next i

        ' -------------------------------------------------------------------------------------
        ' RECUPERO DELL'ID DELLA FATTURA INSERITA PER LA SERIE CHIAVE
        mystringa = "SELECT ID FROM Fatture WHERE ID=@ID AND Circuito=@Circuito"

        mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
        mycommand.Parameters.AddWithValue("@ID", Fattura)
        mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        myread = mycommand.ExecuteReader()
        myread.Read()
        IDFATTURA = myread.Item(0) 'Recupera l'ID dellla fattura appena inserita.


        myread.Close()

        Dim innserie As String
        innserie = TextBox23.Text

        ' Links the invoice ID, as text, to the value typed in TextBox23.
        mystringa = "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES (@CampoA1,@CampoA2,@Circuito)"
        mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
        mycommand.Parameters.AddWithValue("@CampoA1", CStr(IDFATTURA))
        mycommand.Parameters.AddWithValue("@CampoA2", innserie)
        mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        adapter = mycommand.ExecuteScalar
        ' The notes row and the ARTIVA update run only while ComboBox6 is shown; otherwise ARTIVA
        ' keeps the ComboBox6 text written by the first insert.
        If ComboBox6.Visible = True Then
            Dim CodReg As String = ""
            Dim NoteFatt As String = ""
            CodReg = ComboBox6.Text
            ' The replacement is written back into TextBox13 too, so the form shows the straight
            ' apostrophe after saving.
            TextBox13.Text = TextBox13.Text.Replace("’", "'") ' GESTIONE DELL'APOSTROFO MANIPOLATO DA WORD XP
            NoteFatt = TextBox13.Text
            mystringa = "INSERT INTO Table03 (Codice,CampoA1,Note1,Circuito) VALUES (@Codice,@CampoA1,@Note1,@Circuito)"
            mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
            mycommand.Parameters.AddWithValue("@Codice", IDFATTURA.ToString)
            mycommand.Parameters.AddWithValue("@CampoA1", CodReg)
            mycommand.Parameters.AddWithValue("@Note1", NoteFatt)
            mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            adapter = mycommand.ExecuteScalar
            ' Reads back the ID of the Table03 row just inserted, looked up by the invoice ID
            ' stored in Codice; with several matches the first returned is used.
            mystringa = "SELECT ID FROM Table03 WHERE Codice=@Codice AND Circuito=@Circuito"
            mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
            mycommand.Parameters.AddWithValue("@Codice", CStr(IDFATTURA))
            mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            myread = mycommand.ExecuteReader()
            myread.Read()
            Dim Id02 As Object
            Id02 = myread.Item(0)
            myread.Close()
            ' Replaces the ARTIVA value of the invoice with the Table03 ID, so the invoice points
            ' at its notes row.
            mystringa = "UPDATE Fatture SET ARTIVA=@ARTIVA WHERE ID=@ID AND Circuito=@Circuito"
            mycommand = New MySqlCommand(mystringa, SqlConnectionCF)
            mycommand.Parameters.AddWithValue("@ARTIVA", Id02.ToString)
            mycommand.Parameters.AddWithValue("@ID", IDFATTURA)
            mycommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            adapter = mycommand.ExecuteScalar
        End If
        TransazioneCF.Commit()
        If SqlConnectionCF.State = ConnectionState.Open Then
            SqlConnectionCF.Close()
        End If
        ' Reached only after the commit succeeded.
        Immediata = 0
' A successful run falls through to this label with Err.Number 0, so the If below is skipped and
' nothing more happens.
ERRORIUVC:
        'GESTIONE ERRORI
        If Err.Number <> 0 Then
            ' The user sees only the error number; the full description goes to Error.log in the
            ' application folder, appended one line per error.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            '----------REGISTRO L'ERRORE
            Dim dirapplicazione As String = ""
            dirapplicazione = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(dirapplicazione, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Resume Next here keeps a failure while closing, rolling back or closing the
            ' connection from jumping back into the handler.
            On Error Resume Next
            If myread IsNot Nothing Then myread.Close()
            If TransazioneCF IsNot Nothing Then TransazioneCF.Rollback()
            SqlConnectionCF.Close()
        Else

        End If
    End Sub
    ''' <summary>
    ''' Sblocca la fattura precedentemente aperta per la modifica;in caso non fosse bloccata non fa nulla
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        Dim MyConnectionStringCF As String = "Data Source=" + Principale.TextBoxDominioFatture.Text + ";" + "Database=" + Principale.TextBoxDataBaseFatture.Text + ";" + "User=" + Principale.TextBoxUserFatture.Text + ";" + "Password=" + Principale.TextBoxPassFatture.Text + ";" + "Connect Timeout=30;"
        Dim SqlConnectionCF As New MySqlConnection(MyConnectionStringCF)
        Dim myreaderCF As MySqlDataReader
        Dim myCommand As MySqlCommand
        Dim mySQLStr As Object
        Dim ConteggioRecord As Integer
        Dim adapter As MySqlDataAdapter

        Try
            If SqlConnectionCF.State = ConnectionState.Closed Then
                SqlConnectionCF.Open()
            End If
            ' The count only decides whether an UPDATE is needed; with no rows for this Circuito
            ' the method just opens and closes the connection.
            mySQLStr = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            myCommand = New MySqlCommand(mySQLStr, SqlConnectionCF)
            myCommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            myreaderCF = myCommand.ExecuteReader
            myreaderCF.Read()
            ConteggioRecord = myreaderCF(0)
            myreaderCF.Close()
            If ConteggioRecord > 0 Then
                ' Every lock row of the current Circuito is set to '0', not just the one of a
                ' particular invoice.
                mySQLStr = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                myCommand = New MySqlCommand(mySQLStr, SqlConnectionCF)
                myCommand.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                adapter = myCommand.ExecuteScalar()
            End If
            If SqlConnectionCF.State = ConnectionState.Open Then
                SqlConnectionCF.Close()
            End If
        Catch ex As Exception
            'GESTIONE ERRORI
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            '----------REGISTRO L'ERRORE
            Dim dirapplicazione As String = ""
            dirapplicazione = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(dirapplicazione, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Finally
            ' Runs after both success and the Catch, so the connection is closed even when the
            ' error logging itself fails.
            If SqlConnectionCF.State = ConnectionState.Open Then
                SqlConnectionCF.Close()
            End If
        End Try
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Without lines there is no VAT to move, and SommaIva would return 0.
        If DataGridView1.RowCount <= 0 Then
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Select Case MsgBox("Applicare la riga di fattura 'split payment' ex art. 17-ter, DPR n. 633/72 ?", MsgBoxStyle.YesNo)
            Case MsgBoxResult.Yes
                InserireSplitPayment()
            Case MsgBoxResult.No
        End Select
    End Sub
    ''' <summary>
    ''' The line is added first and the decimal formatting applied afterwards, so the new row is
    ''' formatted too.
    ''' </summary>
    Private Sub InserireSplitPayment()
        'aggiungo la riga indicante che è in vigore lo split payment
        inseriscirigaSplitPayment()
        sistemadecimali()
    End Sub
    Private Sub inseriscirigaSplitPayment()
        ' Fills the entry fields as a zero-price, zero-quantity line with the fixed description;
        ' inserisciriga builds the new grid row from these fields.
        ComboBox2.Text = ""
        TextBox10.Text = "0"
        ComboBox5.Text = ""
        TextBox11.Text = "IVA a Vs. carico ex art.17-ter,DPR n.633/72"
        TextBox12.Text = "0"
        ComboBox3.Text = "0"
        TextBox14.Text = "0"
        Dim importoiva As Double
        ' The VAT is summed before the line is added, so the new row is not counted; the string is
        ' converted back to Double.
        importoiva = SommaIva().ToString
        inserisciriga()
        aggiornatotali()
        ' Columns 8 and 9 of the just-added last row are overwritten with the VAT after
        ' aggiornatotali, replacing the zeros from the entry fields.
        DataGridView1.Item(8, DataGridView1.Rows.Count - 1).Value = importoiva
        DataGridView1.Item(9, DataGridView1.Rows.Count - 1).Value = importoiva
        DataGridView2.Item(3, 0).Value = importoiva.ToString
        ' Subtracts the VAT from the first value of DataGridView3; e.g. 122 with a VAT sum of 22
        ' becomes 100.
        DataGridView3.Item(1, 0).Value = 1 * (DataGridView3.Item(1, 0).Value - importoiva)

    End Sub
    ''' <summary>
    ''' Adds, for every grid row, column 8 minus column 5; rows of 122 and 100, then 61 and 50, give
    ''' 22 + 11 = 33.
    ''' </summary>
    Public Function SommaIva() As Double
        Dim TotIva As Double = 0
        Dim aa As Object
        For i As Integer = 0 To DataGridView1.RowCount - 1
            TotIva += DataGridView1.Item(8, i).Value - DataGridView1.Item(5, i).Value
        Next
        ' Under a culture using a comma decimal separator, a sum with decimals such as 21.5 prints
        ' as "21,5" and keeps no suffix, while a whole 33 prints as "33" and gets ",00".
        If UBound(Split(TotIva.ToString, ","), 1) = 1 Then
            aa = ""
        Else
            aa = ",00"
        End If
        ' Rounds to two decimals with halves away from zero, e.g. 0.125 becomes 0.13; the text
        ' with any ",00" is then converted to the Double return type using the current culture.
        Return (Math.Round(TotIva, 2, MidpointRounding.AwayFromZero).ToString & aa)
    End Function
End Class
