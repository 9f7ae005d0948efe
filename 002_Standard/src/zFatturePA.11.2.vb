' Turns every row of DataGridView1 into a stored invoice. For each row it inserts the Fatture
' record and reads back its ID. It then writes the header, VAT rates, customer, content lines, a
' Table01 pair and an Operazioni log entry, all keyed by that ID. Header and customer fields come
' from the form's text boxes and VAT rates from Principale. Content lines come from DataGridView2,
' 3, 16, 6 and 5, filtered by the row's column-1 value. The shared objConnection is opened at the
' top of each pass and closed at its end, and there is no transaction, so a failure mid-pass
' leaves that pass's earlier inserts in place.
Imports MySql.Data.MySqlClient
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing here catches exceptions, so a failed conversion or query stops the whole batch and
    ''' propagates to the caller, with earlier invoices already stored.
    ''' </summary>
    Private Sub emettifatturaNORMALE()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim s, n, t, ti As Integer
        Dim SQL, cp, a, b, c, d, v, k, e, f, l, numerazione, ritenuta As String

        ' A pass runs per grid row, and everything below up to the Operazioni insert belongs to
        ' that single invoice.
        For I As Integer = 0 To DataGridView1.RowCount - 1 Step 1
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' n is the invoice number (column 5), and cp (column 1) is the key that selects this
            ' invoice's rows in DataGridView2, DataGridView6 and DataGridView5.
            n = DataGridView1.Item(5, I).Value
            cp = DataGridView1.Item(1, I).Value
            ' Column 4 must be text laid out as yyyy-MM-dd: characters 0-3 give the year, 5-6 the
            ' month and 8-9 the day. Implicit conversion to Integer turns "07" into 7, and a
            ' shorter string makes Substring throw.
            t = DataGridView1.Item(4, I).Value.ToString.Substring(8, 2)
            ti = DataGridView1.Item(4, I).Value.ToString.Substring(5, 2)
            s = DataGridView1.Item(4, I).Value.ToString.Substring(0, 4)
            'Inserimento delle informazioni generali della Fattura
            SQL = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES"
            ' Only number, date parts and numbering come from the grid; payment and the other flag
            ' columns always get empty strings or zero here.
            SQL = SQL & " (@Numero,@Giorno,@Mese,@Anno,'',0,0,0,'',@Numerazione,0,'')"
            Dim objInsert As New MySqlCommand(SQL, objConnection)
            objInsert.Parameters.AddWithValue("@Numero", n)
            objInsert.Parameters.AddWithValue("@Giorno", t)
            objInsert.Parameters.AddWithValue("@Mese", ti)
            objInsert.Parameters.AddWithValue("@Anno", s)
            ' Appending "" turns a Nothing cell into an empty string; the same expression is
            ' reused in the ID lookup so both queries compare the same text.
            objInsert.Parameters.AddWithValue("@Numerazione", DataGridView1.Item(6, I).Value & "")
            Dim objReader As MySqlDataAdapter = objInsert.ExecuteScalar()
            numerazione = ""
            ' A suffix such as "A" gives numerazione "/A", so invoice 15 is described as "15/A"; a
            ' blank or spaces-only cell leaves it empty.
            If DataGridView1.Item(6, I).Value.ToString.Trim(" ") <> "" Then
                numerazione = "/" & DataGridView1.Item(6, I).Value
            End If
            'Finisce inserimento informazioni generali della Fattura
            'Inserimento dati Anagrafici 'Intestazione della fattura'
            a = TextBox13.Text
            v = TextBox23.Text
            d = TextBox34.Text


            b = TextBox25.Text
            c = TextBox26.Text
            k = ComboBox3.Text
            e = TextBox11.Text
            f = TextBox12.Text
            l = ""
            ritenuta = ""
            ' Reads back the ID of the row just inserted. This relies on Numero, Anno and
            ' Numerazione together finding that row; if several rows match, the one with the
            ' highest ID is used.
            SQL = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione ORDER BY ID DESC LIMIT 1"
            Dim objComm As New MySqlCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("@Numero", n)
            objComm.Parameters.AddWithValue("@Anno", s)
            objComm.Parameters.AddWithValue("@Numerazione", DataGridView1.Item(6, I).Value & "")
            ' The reader must be closed before the next command runs on the same connection, which
            ' is why Close follows immediately.
            Dim objMyData As MySqlDataReader = objComm.ExecuteReader
            objMyData.Read()
            ' ultimonumero is the foreign key for every later insert of this pass, so this lookup
            ' must stay after the Fatture insert and before all the others.
            Dim ultimonumero As Integer = objMyData.Item(0)
            objMyData.Close()
            'FINE INSERIMENTO DATI ANAGRAFICI
            'INIZIO INSERIMENTO DELLE IVA UTILIZZATE
            SQL = "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
            Dim objInsert2 As New MySqlCommand(SQL, objConnection)
            objInsert2.Parameters.AddWithValue("@Fattura", ultimonumero)
            objInsert2.Parameters.AddWithValue("@Nome", a)
            objInsert2.Parameters.AddWithValue("@Via", v)
            objInsert2.Parameters.AddWithValue("@N", d)
            objInsert2.Parameters.AddWithValue("@CAP", b)
            objInsert2.Parameters.AddWithValue("@Citta", c)
            objInsert2.Parameters.AddWithValue("@Stato", k)
            objInsert2.Parameters.AddWithValue("@Piva", e)
            objInsert2.Parameters.AddWithValue("@CF", f)
            objInsert2.Parameters.AddWithValue("@Reg", l)
            objInsert2.Parameters.AddWithValue("@Logo", ritenuta)
            Dim objReader2 As MySqlDataAdapter = objInsert2.ExecuteScalar()
            ' The four VAT rates are copied as text from Principale, so every invoice in the batch
            ' gets identical rates.
            SQL = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,@IVA1,@IVA2,@IVA3,@IVA4)"
            Dim objInsert4 As New MySqlCommand(SQL, objConnection)
            objInsert4.Parameters.AddWithValue("@IDFattura", ultimonumero)
            objInsert4.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
            objInsert4.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
            objInsert4.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
            objInsert4.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
            Dim objReader4 As MySqlDataAdapter = objInsert4.ExecuteScalar()
            'FINE INSERIMENTO DELLE IVA STANDARD 

            'INSERIMENTO DATI FISCALI CLIENTE
            Dim tipoIntestazione As Object = ""
            ' The Intestazione column records which option button was chosen: "R" when
            ' RadioButton1 is checked, otherwise "CN".
            If RadioButton1.Checked = True Then
                tipoIntestazione = "R"
            Else
                tipoIntestazione = "CN"
            End If
            SQL = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,"
            SQL = SQL + "Nome,Via,N,CAP,"
            SQL = SQL + "Città,Piva,CF,"
            SQL = SQL + "Stato,Provincia,Intestazione) VALUES "
            SQL = SQL + "(@Fattura,@RagSociale,@Cognome,"
            SQL = SQL + "@Nome,@Via,@N,@CAP"
            SQL = SQL + ",@Citta,@Piva,@CF"
            SQL = SQL + ",@Stato,@Provincia,@Intestazione)"
            Dim objInsert3 As New MySqlCommand(SQL, objConnection)
            objInsert3.Parameters.AddWithValue("@Fattura", ultimonumero)
            objInsert3.Parameters.AddWithValue("@RagSociale", Me.TextBox54.Text)
            objInsert3.Parameters.AddWithValue("@Cognome", Me.TextBox52.Text)
            objInsert3.Parameters.AddWithValue("@Nome", Me.TextBox53.Text)
            objInsert3.Parameters.AddWithValue("@Via", Me.TextBox63.Text)
            objInsert3.Parameters.AddWithValue("@N", Me.TextBox62.Text)
            objInsert3.Parameters.AddWithValue("@CAP", Me.TextBox61.Text)
            objInsert3.Parameters.AddWithValue("@Citta", Me.TextBox60.Text)
            objInsert3.Parameters.AddWithValue("@Piva", Me.TextBox56.Text)
            objInsert3.Parameters.AddWithValue("@CF", Me.TextBox55.Text)
            objInsert3.Parameters.AddWithValue("@Stato", Me.ComboBox8.Text)
            objInsert3.Parameters.AddWithValue("@Provincia", Me.TextBox59.Text)
            objInsert3.Parameters.AddWithValue("@Intestazione", tipoIntestazione)
            Dim objReader3 As MySqlDataAdapter = objInsert3.ExecuteScalar()
            'FINE INSERIMENTO

            'INIZIO INSERIMENTO DATI BENI E SALVATAGGIO DEI DATI 'ARTICOLO TOTALI'
            Dim aliquota_IvaExtra As Double
            Dim DESCRIZIONE, UM, QUANTITA, PREZZOUNI, ALIQUOTA, SCONTO, PREZZO3, NATURA As String

            ' The first content line is a descriptive heading with zero quantity, price, rate and
            ' discount, e.g. "Fattura Elettronica N°15/A Anno:" followed by the year.
            aliquota_IvaExtra = 0
            '____________________________________
            DESCRIZIONE = "Fattura Elettronica N°" & n & numerazione & " Anno:" & s & ""
            UM = ""
            QUANTITA = "0"
            NATURA = ""
            PREZZOUNI = "0"
            PREZZO3 = "0"
            ALIQUOTA = "0"
            SCONTO = "0"
            SQL = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim objInsert6 As New MySqlCommand(SQL, objConnection)
            objInsert6.Parameters.AddWithValue("@Fattura", ultimonumero)
            objInsert6.Parameters.AddWithValue("@Descrizione", DESCRIZIONE)
            objInsert6.Parameters.AddWithValue("@Un", UM)
            objInsert6.Parameters.AddWithValue("@Quantita", QUANTITA)
            objInsert6.Parameters.AddWithValue("@PrezzoUni", PREZZOUNI)
            objInsert6.Parameters.AddWithValue("@AliquotaIVA", CStr(aliquota_IvaExtra))
            objInsert6.Parameters.AddWithValue("@Sconto", SCONTO)
            objInsert6.Parameters.AddWithValue("@CODICE", NATURA)
            objInsert6.Parameters.AddWithValue("@Prez3", PREZZO3)
            Dim objReader6 As MySqlDataAdapter = objInsert6.ExecuteScalar()

            ' Every DataGridView2 row whose column 1 equals cp becomes one content line; rows of
            ' other invoices are skipped.
            For j = 0 To DataGridView2.RowCount - 1 Step 1
                If DataGridView2.Item(1, j).Value = cp Then
                    DESCRIZIONE = DataGridView2.Item(5, j).Value.ToString
                    UM = DataGridView2.Item(7, j).Value.ToString
                    ' Dots are rewritten as commas throughout, so the stored texts and the
                    ' implicit string-to-Double conversions use the comma decimal separator of the
                    ' current culture.
                    QUANTITA = DataGridView2.Item(6, j).Value.ToString.Replace(".", ",")
                    PREZZOUNI = DataGridView2.Item(10, j).Value.ToString.Replace(".", ",")
                    PREZZO3 = DataGridView2.Item(10, j).Value.ToString.Replace(".", ",")
                    ' The rate is stored as a fraction: a cell of "22.00" becomes "22,00",
                    ' converts to 22 and is divided by 100 to give 0.22.
                    aliquota_IvaExtra = DataGridView2.Item(12, j).Value.ToString.Replace(".", ",") / 100
                    'INIZIO REPERIMENTO DELL'ALIQUOTA IVA CONCESSIONARIO_____________________________
                    NATURA = ""
                    ' The first DataGridView3 row matching both the invoice key (column 1) and the
                    ' item key (DataGridView2 column 3) supplies NATURA; without a match it stays
                    ' empty.
                    For J2 = 0 To Me.DataGridView3.RowCount - 1 Step 1
                        If DataGridView3.Item(1, J2).Value = DataGridView2.Item(1, j).Value And DataGridView3.Item(2, J2).Value = DataGridView2.Item(3, j).Value Then
                            NATURA = DataGridView3.Item(4, J2).Value.ToString
                            Exit For
                        End If
                    Next
                    'FINE REPERIMENTO DELL"ALIQUOTA IVA CONCESSIONARIO
                    'CONTROLLO SCONTO MAGGIORAZIONI___________________________
                    Dim SCON As Double = 0
                    For J2 = 0 To Me.DataGridView16.RowCount - 1 Step 1
                        If DataGridView16.Item(1, J2).Value = DataGridView2.Item(1, j).Value And DataGridView16.Item(2, J2).Value = DataGridView2.Item(3, j).Value Then
                            Select Case DataGridView16.Item(3, J2).Value
                                Case "SC"
                                    SCON -= DataGridView16.Item(5, J2).Value.ToString.Replace(".", ",")
                                Case "MG"
                                    SCON += DataGridView16.Item(5, J2).Value.ToString.Replace(".", ",")
                            End Select
                        End If
                    Next
                    ' Rounding is to two decimals with midpoints away from zero, so -0.125 becomes
                    ' -0.13 rather than -0.12.
                    SCONTO = Math.Round(SCON, 2, MidpointRounding.AwayFromZero).ToString
                    'FINE CONTROLLO SCONTO MAGGIORAZIONI ________________________________
                    SQL = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
                    Dim objInsert5 As New MySqlCommand(SQL, objConnection)
                    objInsert5.Parameters.AddWithValue("@Fattura", ultimonumero)
                    objInsert5.Parameters.AddWithValue("@Descrizione", DESCRIZIONE)
                    objInsert5.Parameters.AddWithValue("@Un", UM)
                    objInsert5.Parameters.AddWithValue("@Quantita", QUANTITA)
                    objInsert5.Parameters.AddWithValue("@PrezzoUni", PREZZOUNI)
                    objInsert5.Parameters.AddWithValue("@AliquotaIVA", CStr(aliquota_IvaExtra))
                    objInsert5.Parameters.AddWithValue("@Sconto", SCONTO)
                    objInsert5.Parameters.AddWithValue("@CODICE", NATURA)
                    objInsert5.Parameters.AddWithValue("@Prez3", PREZZO3)
                    Dim objReader5 As MySqlDataAdapter = objInsert5.ExecuteScalar()
                End If
            Next
            ' TRANS acts as a flag: it becomes 1 once any DataGridView6 row belongs to this
            ' invoice, and only then is the total adjustment line written.
            Dim TRANS As Integer = 0
            ' Whole-invoice adjustments use the same SC/MG sign rule. SCON is reset for each row,
            ' and SCONTOT sums all the rows.
            Dim SCONTOT As Double = 0
            For j = 0 To DataGridView6.RowCount - 1 Step 1
                Dim SCON As Double = 0
                If DataGridView6.Item(1, j).Value = cp Then
                    Select Case DataGridView6.Item(2, j).Value
                        Case "SC"
                            SCON -= DataGridView6.Item(4, j).Value.ToString.Replace(".", ",")
                        Case "MG"
                            SCON += DataGridView6.Item(4, j).Value.ToString.Replace(".", ",")
                    End Select
                    TRANS = 1
                    SCONTOT += SCON
                    ' PREZZOUNI is rewritten after every matching row, so its final value is the
                    ' rounded running total, e.g. SC 10 then MG 3 leaves "-7".
                    PREZZOUNI = Math.Round(SCONTOT, 2, MidpointRounding.AwayFromZero).ToString.Replace(".", ",")
                End If
            Next
            ' The adjustment is stored as one line with quantity 1, the total as unit price and a
            ' zero rate, so it shifts the invoice total by exactly that amount.
            If TRANS = 1 Then
                SCONTO = "0"
                DESCRIZIONE = "Sconto/Maggiorazione Totale"
                UM = "n"
                QUANTITA = "1"
                NATURA = ""
                PREZZO3 = PREZZOUNI
                aliquota_IvaExtra = 0
                SQL = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
                Dim objInsert8 As New MySqlCommand(SQL, objConnection)
                objInsert8.Parameters.AddWithValue("@Fattura", ultimonumero)
                objInsert8.Parameters.AddWithValue("@Descrizione", DESCRIZIONE)
                objInsert8.Parameters.AddWithValue("@Un", UM)
                objInsert8.Parameters.AddWithValue("@Quantita", QUANTITA)
                objInsert8.Parameters.AddWithValue("@PrezzoUni", PREZZOUNI)
                objInsert8.Parameters.AddWithValue("@AliquotaIVA", CStr(aliquota_IvaExtra))
                objInsert8.Parameters.AddWithValue("@Sconto", SCONTO)
                objInsert8.Parameters.AddWithValue("@CODICE", NATURA)
                objInsert8.Parameters.AddWithValue("@Prez3", PREZZO3)
                Dim objReader8 As MySqlDataAdapter = objInsert8.ExecuteScalar()
            End If
            ' Each DataGridView5 row for this invoice adds a pension-fund line with quantity 1:
            ' column 2 gives the label, column 3 the amount and column 4 the rate in percent,
            ' divided by 100 as for the items.
            For J = 0 To DataGridView5.RowCount - 1 Step 1
                If DataGridView5.Item(1, J).Value = cp Then
                    SCONTO = "0"
                    NATURA = ""
                    DESCRIZIONE = "Cassa Previd. - " & Me.DataGridView5.Item(2, J).Value.ToString
                    UM = "n"
                    QUANTITA = "1"
                    PREZZOUNI = Me.DataGridView5.Item(3, J).Value.ToString.Replace(".", ",")
                    PREZZO3 = Me.DataGridView5.Item(3, J).Value.ToString.Replace(".", ",")
                    aliquota_IvaExtra = Me.DataGridView5.Item(4, J).Value.ToString.Replace(".", ",") / 100

                    SQL = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
                    Dim objInsert9 As New MySqlCommand(SQL, objConnection)
                    objInsert9.Parameters.AddWithValue("@Fattura", ultimonumero)
                    objInsert9.Parameters.AddWithValue("@Descrizione", DESCRIZIONE)
                    objInsert9.Parameters.AddWithValue("@Un", UM)
                    objInsert9.Parameters.AddWithValue("@Quantita", QUANTITA)
                    objInsert9.Parameters.AddWithValue("@PrezzoUni", PREZZOUNI)
                    objInsert9.Parameters.AddWithValue("@AliquotaIVA", CStr(aliquota_IvaExtra))
                    objInsert9.Parameters.AddWithValue("@Sconto", SCONTO)
                    objInsert9.Parameters.AddWithValue("@CODICE", NATURA)
                    objInsert9.Parameters.AddWithValue("@Prez3", PREZZO3)
                    Dim objReader9 As MySqlDataAdapter = objInsert9.ExecuteScalar()

                End If
            Next
            'FINE INSERIMENTO DATI BENI
            'SCRIVO SU TABELLA01___________
            SQL = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES (@CampoA1,@CampoA2)"
            Dim objInsert7 As New MySqlCommand(SQL, objConnection)
            objInsert7.Parameters.AddWithValue("@CampoA1", CStr(ultimonumero))
            objInsert7.Parameters.AddWithValue("@CampoA2", CStr(n))
            Dim objReader7 As MySqlDataAdapter = objInsert7.ExecuteScalar()
            'FINE SCRITTURA SU TABELLA01_______________________

            'Scrivo l'Operazione nel'Elenco storico delle operazioni fatte'
            'modifica della fattura 'Data modifica - ora - utente che ha fatto la modifica'
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim utente As String = Principale.TextBox6.Text
            SQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
            Dim objInsert10 As New MySqlCommand(SQL, objConnection)
            ' The date text follows the current culture. The time is built without zero padding,
            ' so 9:05 is stored as "9:5".
            objInsert10.Parameters.AddWithValue("@Data", CStr(Now.Date))
            objInsert10.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
            ' The log text takes the date shown from DataGridView1 column 3, while the stored day,
            ' month and year came from column 4.
            objInsert10.Parameters.AddWithValue("@Testo", "Emessa la Fattura Elettronica N°" & n & " del " & DataGridView1.Item(3, I).Value)
            objInsert10.Parameters.AddWithValue("@Utente", utente)
            Dim objReader10 As MySqlDataAdapter = objInsert10.ExecuteScalar()
            ' Closing here means the next pass reopens the connection at the top of the loop.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            'Finisce modifica della fattura_____________________
            'FINE SCRITTURA DELLA OPERAZIONE_______________________
        Next


        ' This matters mainly when DataGridView1 has no rows, because the connection opened at the
        ' start would otherwise stay open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
