' Saves the edits made on a DDT form back to MySQL and filters keystrokes and clicks on some of
' the form's fields. emettifattura first looks up the DDT's ID from the chosen number and year. It
' then uses that ID as the key for a chain of writes: the DDT row, its header, its customer, its
' line items and its shipping data, ending with a row in Operazioni. Every step runs on the shared
' objConnection, which is opened at the start and closed in Finally. The other handlers limit what
' can be typed into the amount fields and the year combo, and reset the number selection when the
' year changes.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the whole form back to the database in a fixed order. The ID lookup must run first,
    ''' because every later statement is keyed on NUMfattuera. The header and customer updates, the
    ''' delete-and-reinsert of the line items, the shipping upsert and the log insert all reuse that
    ''' one value.
    ''' </summary>
    Private Sub emettifattura()

        'Dichiaro le variabile che contengono i dati del destinatario
        Dim Numfatt As Integer
        Dim Pagam As String
        Dim Mese As Integer
        Dim Nfattura As Integer
        Dim CodiceCliente As String = ""
        Dim MailAzienda As String
        Dim CodiceAzienda As String
        ' Destination fields start as empty strings. If DatiDDT does not hold exactly one row, the
        ' header update below therefore writes blanks into IntestazioneDDT.
        Dim ni1Dest As String = ""
        Dim ni2Dest As String = ""
        Dim AzDest = ""
        Dim ViaDest As String = ""
        Dim CivDest As String = ""
        Dim CapDest As String = ""
        Dim CittaDest As String = ""
        Dim TelefonoDest As String = ""
        Dim FaxDest As String = ""
        Dim Cod_Fiscale As String = ""
        Dim Stato As String = ""
        Dim PIVA As String = ""
        Dim TelAzienda As String = ""
        Dim FaxAzienda As String = ""
        Dim Logo As String = ""
        Dim Provincia As String = ""
        Dim sSql As String

        'Prende dei dati che riguardano la data di emissione delle fatture
        Dim giorno_i As Integer
        Dim mese_i As Integer
        Dim anno_i As Integer
        Dim Dtday As Date = DateTime.Now.Date
        giorno_i = Dtday.Day
        mese_i = Dtday.Month
        anno_i = Dtday.Year


        'Apre la connessione al db
        Dim myAdapter As MySqlDataAdapter
        Dim myData As MySqlDataReader
        Dim myData1 As MySqlDataReader
        Dim myData2 As MySqlDataReader
        Dim myData3 As MySqlDataReader
        Dim MySql As String
        Dim NUMfattuera As Integer


        Dim cmd4 As New MySql.Data.MySqlClient.MySqlCommand

        Try
        ' The connection may already be open from elsewhere on the form, so it is opened only when
        ' closed.
        If objConnection.State = ConnectionState.Closed Then

            Call objConnection.Open()

        End If
        ' Open the database.
        cmd4.Connection = objConnection

        'Prendo il Numero della Fattura 
        MySql = "SELECT ID FROM DDT WHERE Numero=@Numero AND Anno=@Anno"
        ' Number and year together identify the DDT. The row's ID, not its number, is the key used
        ' by IntestazioneDDT, ClienteDDT, ContenutoDDT and Table02 below.
        Dim myCommandSqlId As MySqlCommand = New MySqlCommand(MySql, objConnection)
        myCommandSqlId.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        myCommandSqlId.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myData = myCommandSqlId.ExecuteReader()
        ' If no DDT matches the number and year, Read returns False and reading Item(0) raises an
        ' exception. Finally then still closes the connection.
        myData.Read()
        NUMfattuera = myData.Item(0)
        myData.Close()

        ' GIORNO is overwritten only when TextBox1 holds text. Otherwise the update writes
        ' whatever value GIORNO already held.
        If Not TextBox1.Text = "" Then
            GIORNO = TextBox1.Text
        End If
        'AGGIORNA IL DDT
        ' create oggetto per mysql in quetso caso update di dati, avevamo listato quello iniziale di come leggi i dati

        Dim sSqlUpDateDDT As MySqlCommand = New MySqlCommand("UPDATE DDT SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & NUMfattuera & "", objConnection)
        sSqlUpDateDDT.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        sSqlUpDateDDT.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        sSqlUpDateDDT.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        sSqlUpDateDDT.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        sSqlUpDateDDT.Parameters.AddWithValue("@ST", TextBox15.Text)
        sSqlUpDateDDT.Parameters.AddWithValue("@SIN", TextBox16.Text)
        sSqlUpDateDDT.Parameters.AddWithValue("@SIM", TextBox17.Text)
        Dim myScalar2 As MySqlDataAdapter = sSqlUpDateDDT.ExecuteScalar()
        'Controllo presenza cliente per la fattura attuale
        MySql = "SELECT count(*) FROM DatiDDT"
        Dim myCommandCliente As MySqlCommand = New MySqlCommand(MySql, objConnection)
        myData = myCommandCliente.ExecuteReader()
        myData.Read()
        Dim ControlloCliente = myData.Item(0)
        myData.Close()
        ' Header data is copied only when DatiDDT has exactly one row. With 0 or 2 rows, for
        ' example, all ten header fields stay empty.
        If ControlloCliente = 1 Then
            MySql = "SELECT * FROM DatiDDT"
            Dim myCommandCliente2 As MySqlCommand = New MySqlCommand(MySql, objConnection)
            myData3 = myCommandCliente2.ExecuteReader()
            myData3.Read()

            ' DatiDDT is read by column position, so its column order must stay as is. Column 1
            ' goes to Nome, 2 to Via, 3 to N, 4 to CAP, 5 to Citta, 6 to Stato, 7 to Piva, 8 to
            ' CF, 9 to Reg and 10 to Logo.
            ni2Dest = myData3.Item(1).ToString()
            AzDest = myData3.Item(2).ToString()
            ni1Dest = myData3.Item(3).ToString()
            CapDest = myData3.Item(4).ToString()
            CittaDest = myData3.Item(5).ToString()
            Stato = myData3.Item(6).ToString()
            PIVA = myData3.Item(7).ToString()
            Cod_Fiscale = myData3.Item(8).ToString()
            Provincia = myData3.Item(9).ToString()
            Logo = myData3.Item(10).ToString()

            myData3.Close()
        End If
        'Carica le informazioni generali del DDT
        Dim sSqlUpDateIntestazioneDDT As MySqlCommand = New MySqlCommand("UPDATE IntestazioneDDT SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & NUMfattuera & "", objConnection)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Nome", ni2Dest)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Via", AzDest)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@N", ni1Dest)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@CAP", CapDest)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Citta", CittaDest)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Stato", Stato)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Piva", PIVA)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@CF", Cod_Fiscale)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Reg", Provincia)
        sSqlUpDateIntestazioneDDT.Parameters.AddWithValue("@Logo", Logo)
        Dim myScalar3 As MySqlDataAdapter = sSqlUpDateIntestazioneDDT.ExecuteScalar()
        'Prende le informazioni del Destinatario
        MySql = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim myCommandSqlCliente = New MySqlCommand(MySql, objConnection)
        myData1 = myCommandSqlCliente.ExecuteReader()
        myData1.Read()
        Dim presenzaCliente As Integer = myData1.Item(0)
        myData1.Close()

        'Assegna valore secondo risultato se 0 cliente nuovo diversamente vecchoi' id
        If presenzaCliente = 1 And CheckBox2.Checked = True Then

            'Seleziona un Cliente Salvato in archivio e lo valorizza
            MySql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""

            ' This branch runs only when the record exists and CheckBox2 is ticked. The customer
            ' then comes from the archive, not from the text boxes.
            Dim myCommandSelectCliente As MySqlCommand = New MySqlCommand(MySql, objConnection)
            myData2 = myCommandSelectCliente.ExecuteReader()
            myData2.Read()
            'Variabile per il codice fiscale

            CodiceCliente = myData2.Item(1).ToString()

            ' Fornitori is read by position, so at least 32 columns are needed because index 31
            ' (province) is read. The mapping is 1 RagSociale, 2 Nome, 3 Cognome, 4 CF, 7 city, 8
            ' street, 9 civic number, 10 CAP, 11 state and 17 P.IVA.
            ni1Dest = myData2.Item(3).ToString()
            ni2Dest = myData2.Item(2).ToString()
            AzDest = myData2.Item(8).ToString()
            CivDest = myData2.Item(9).ToString()
            CapDest = myData2.Item(10).ToString()
            CittaDest = myData2.Item(7).ToString()
            PIVA = myData2.Item(17).ToString()
            Cod_Fiscale = myData2.Item(4).ToString()
            Provincia = myData2.Item(31).ToString()
            Stato = myData2.Item(11).ToString()

            myData2.Close()

            ' Intestazione is stored as "R" when RadioButton1 is checked and as "CN" otherwise.
            Dim RadioButton As String = ""
            If RadioButton1.Checked = True Then
                RadioButton = "R"
            Else
                RadioButton = "CN"
            End If


            ' The customer row already exists and is keyed by Fattura, so it is updated, never
            ' inserted. If no ClienteDDT row has this ID, nothing is written.
            MySql = "UPDATE ClienteDDT SET " &
                                       "RagSociale=@RagSociale" &
                                       ",Cognome=@Cognome" &
                                       ",Nome=@Nome" &
                                       ",Via=@Via" &
                                       ",N=@N" &
                                       ",CAP=@CAP" &
                                       ",Città=@Citta" &
                                       ",Piva=@Piva" &
                                       ",CF=@CF" &
                                       ",Stato=@Stato" &
                                       ",Provincia=@Provincia" &
                                       ",Intestazione=@Intestazione" &
                                       " WHERE Fattura=" & NUMfattuera & ""


            Dim myCommandSelectCliente3 As MySqlCommand = New MySqlCommand(MySql, objConnection)
            myCommandSelectCliente3.Parameters.AddWithValue("@RagSociale", CodiceCliente)
            myCommandSelectCliente3.Parameters.AddWithValue("@Cognome", ni1Dest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Nome", ni2Dest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Via", AzDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@N", CivDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@CAP", CapDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Citta", CittaDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Piva", PIVA)
            myCommandSelectCliente3.Parameters.AddWithValue("@CF", Cod_Fiscale)
            myCommandSelectCliente3.Parameters.AddWithValue("@Stato", Stato)
            myCommandSelectCliente3.Parameters.AddWithValue("@Provincia", Provincia)
            myCommandSelectCliente3.Parameters.AddWithValue("@Intestazione", RadioButton)
            Dim myScalar As MySqlDataAdapter = myCommandSelectCliente3.ExecuteScalar()

        Else
            'Se il cliente non è presente avvisa l'operatore

            MsgBox("IL DDT sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            'Carica nel DDT Numsero il cliente altrimenti la strada è molto lunga

            CodiceCliente = TextBox20.Text 'Ragione Sociale
            ' Reached when the record is missing or CheckBox2 is unticked, after the warning. The
            ' fields come from the form's text boxes as the operator typed them.
            ni1Dest = TextBox19.Text 'Cognome
            ni2Dest = TextBox21.Text 'Nome
            AzDest = TextBox4.Text 'Azienda
            CivDest = TextBox5.Text 'Civico
            CapDest = TextBox7.Text 'CAP
            CittaDest = TextBox3.Text 'Città
            PIVA = TextBox8.Text 'P.Iva
            Cod_Fiscale = TextBox9.Text 'Codice fiscale
            Provincia = TextBox22.Text
            Stato = TextBox18.Text

            Dim RadioButton As String = ""
            If RadioButton1.Checked = True Then
                RadioButton = "R"
            Else
                RadioButton = "CN"
            End If


            ' This is the same UPDATE as in the archive branch; only the source of the values
            ' differs. Both branches must stay in step when a column is added.
            MySql = "UPDATE ClienteDDT SET " &
                                     "RagSociale=@RagSociale" &
                                     ",Cognome=@Cognome" &
                                     ",Nome=@Nome" &
                                     ",Via=@Via" &
                                     ",N=@N" &
                                     ",CAP=@CAP" &
                                     ",Città=@Citta" &
                                     ",Piva=@Piva" &
                                     ",CF=@CF" &
                                     ",Stato=@Stato" &
                                     ",Provincia=@Provincia" &
                                     ",Intestazione=@Intestazione" &
                                     " WHERE Fattura=" & NUMfattuera & ""


            Dim myCommandSelectCliente3 As MySqlCommand = New MySqlCommand(MySql, objConnection)
            myCommandSelectCliente3.Parameters.AddWithValue("@RagSociale", CodiceCliente)
            myCommandSelectCliente3.Parameters.AddWithValue("@Cognome", ni1Dest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Nome", ni2Dest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Via", AzDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@N", CivDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@CAP", CapDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Citta", CittaDest)
            myCommandSelectCliente3.Parameters.AddWithValue("@Piva", PIVA)
            myCommandSelectCliente3.Parameters.AddWithValue("@CF", Cod_Fiscale)
            myCommandSelectCliente3.Parameters.AddWithValue("@Stato", Stato)
            myCommandSelectCliente3.Parameters.AddWithValue("@Provincia", Provincia)
            myCommandSelectCliente3.Parameters.AddWithValue("@Intestazione", RadioButton)
            Dim myScalar1 As MySqlDataAdapter = myCommandSelectCliente3.ExecuteScalar()

        End If

        'GESTIONE DEI CONTENUTI DEL DDT 

        ' create oggetto per mysql in quetso caso insert di dati, avevamo listato quello iniziale di come leggi i dati
        Dim sSqlDeleteContenutoFatt As MySqlCommand = New MySqlCommand("DELETE FROM ContenutoDDT WHERE Fattura=" & NUMfattuera & "", objConnection)
        ' All line items of this DDT are deleted and then reinserted from the grid. The table then
        ' mirrors the grid exactly, and a grid with no rows leaves the DDT with no items.
        Dim myScalar4 As MySqlDataAdapter = sSqlDeleteContenutoFatt.ExecuteScalar()

        Dim Descr As String
        Dim Prezzo As String
        Dim Quantita As String
        Dim Aliquota As String
        Dim Imponibile As String
        Dim ImponibileBis As String
        Dim Sconto As String
        Dim ScontoBis As String
        Dim DescrBis As String
        Dim CodProd As String
        Dim quant As String
        Dim prezzounit As String
        Dim tiva As String
        Dim sconti As String
        Dim aliquot As Double


        Dim i As Integer
        ' Each grid row becomes one ContenutoDDT row. Cells are read by index, so reordering the
        ' grid's columns changes what is stored.
        For i = 0 To (DataGridView1.RowCount - 1)
            Descr = DataGridView1.Rows(i).Cells(3).Value
            DescrBis = DataGridView1.Rows(i).Cells(0).Value
            ' Prices, rates and discounts are typed with a decimal comma; replacing it with a
            ' point makes "12,50" arrive as "12.50". These three cells are read with
            ' Convert.ToString, so an empty cell in any of them is read as an empty string.
            Prezzo = Convert.ToString(DataGridView1.Rows(i).Cells(1).Value).Replace(",", ".")
            ' Quantita and CodProd are both read from cell 2.
            Quantita = DataGridView1.Rows(i).Cells(2).Value
            Aliquota = Convert.ToString(DataGridView1.Rows(i).Cells(4).Value).Replace(",", ".")
            tiva = DataGridView1.Rows(i).Cells(6).Value
            Sconto = Convert.ToString(DataGridView1.Rows(i).Cells(7).Value).Replace(",", ".")
            CodProd = DataGridView1.Rows(i).Cells(2).Value

            ' The text in cell 6 picks the VAT rate: "4" gives 0.04, "10" gives 0.1, "20" gives
            ' 0.2 and "Esente" gives 0.
            If tiva = "4" Then
                aliquot = 0.04
            End If
            If tiva = "10" Then
                aliquot = 0.1
            End If
            If tiva = "20" Then
                aliquot = 0.2
            End If
            If tiva = "Esente" Then
                aliquot = 0
            End If
            Dim aliquot1 As String
            ' Converting the Double to text follows the current culture. With a decimal comma,
            ' 0.04 becomes "0,04", and the Replace turns it into "0.04".
            aliquot1 = aliquot
            aliquot1 = aliquot1.Replace(",", ".")


            ' The columns are filled from these cells: Descrizione from cell 3, Un from cell 0,
            ' Quantità from cell 1, PrezzoUni from cell 4, AliquotaIVA from the rate picked from
            ' cell 6, Sconto from cell 7 and CODICE from cell 2.
            Dim sSqlInsert As MySqlCommand = New MySqlCommand("INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (" & NUMfattuera & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE)", objConnection)
            sSqlInsert.Parameters.AddWithValue("@Descrizione", Descr)
            sSqlInsert.Parameters.AddWithValue("@Un", DescrBis)
            sSqlInsert.Parameters.AddWithValue("@Quantita", Prezzo)
            sSqlInsert.Parameters.AddWithValue("@PrezzoUni", Aliquota)
            sSqlInsert.Parameters.AddWithValue("@AliquotaIVA", aliquot1)
            sSqlInsert.Parameters.AddWithValue("@Sconto", Sconto)
            sSqlInsert.Parameters.AddWithValue("@CODICE", CodProd)
            Dim myScalar7 As MySqlDataAdapter = sSqlInsert.ExecuteScalar()


        Next

        'cerco se è già stato salvato dato della spedizione
        MySql = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & NUMfattuera & "'"
        ' Table02 stores shipping data with the DDT ID as quoted text in CampoA1. A count above
        ' zero means a row already exists.
        Dim myCommand_presenza_spedizione As MySqlCommand = New MySqlCommand(MySql, objConnection)
        myData = myCommand_presenza_spedizione.ExecuteReader()
        myData.Read()
        Dim presenza_spedizione As Integer = myData.Item(0)
        myData.Close()


        ' This is an update-or-insert on Table02. An existing row is updated in place; otherwise a
        ' new row is added, so each ID gets at most one row from this method.
        If presenza_spedizione > 0 Then
            Dim CampoA2 As String
            Dim CampoA1 As String
            Dim CampoA4 As String
            Dim CampoA5 As String
            Dim Data_spedizione As String
            Dim parase As String
            Dim parassse As String


            CampoA2 = TextBox23.Text
            CampoA1 = TextBox24.Text
            CampoA4 = TextBox25.Text
            CampoA5 = TextBox26.Text
            ' Only the date part of the picker is kept. Principale.DataMySql with "D" turns it
            ' into the text sent as Data01.
            Dim viadata As Date = DateTimePicker1.Value
            Dim viadatabis As Date = viadata.Date
            Data_spedizione = viadatabis.Month & "/" & viadatabis.Day & "/" & viadatabis.Year
            parase = Principale.DataMySql(viadatabis, "D")

            'operazione tbl02 insert update secoda dche record c'e' o meno
            Dim sSqlUpdateTable02 As MySqlCommand = New MySqlCommand("UPDATE Table02 SET CampoA2=@CampoA2, CampoA3=@CampoA3, CampoA4=@CampoA4, CampoA5=@CampoA5, Data01=@Data01 WHERE CampoA1='" & NUMfattuera & "'", objConnection)
            ' The text boxes map to the columns as follows: TextBox23 to CampoA2, TextBox26 to
            ' CampoA3, TextBox25 to CampoA4 and TextBox24 to CampoA5. The insert branch below uses
            ' the same mapping.
            sSqlUpdateTable02.Parameters.AddWithValue("@CampoA2", CampoA2)
            sSqlUpdateTable02.Parameters.AddWithValue("@CampoA3", CampoA5)
            sSqlUpdateTable02.Parameters.AddWithValue("@CampoA4", CampoA4)
            sSqlUpdateTable02.Parameters.AddWithValue("@CampoA5", CampoA1)
            sSqlUpdateTable02.Parameters.AddWithValue("@Data01", parase)
            Dim myscalar6 As MySqlDataAdapter = sSqlUpdateTable02.ExecuteScalar

        Else

            Dim CampoA2 As String
            Dim CampoA1 As String
            Dim CampoA4 As String
            Dim CampoA5 As String
            Dim Data_spedizione As String
            Dim parase As String
            Dim parassse As String


            CampoA2 = TextBox23.Text
            CampoA1 = TextBox24.Text
            CampoA4 = TextBox25.Text
            CampoA5 = TextBox26.Text
            ' The date handling matches the update branch, so both paths store Data01 in the same
            ' form.
            Dim viadata As Date = DateTimePicker1.Value
            Dim viadatabis As Date = viadata.Date
            Data_spedizione = viadatabis.Month & "/" & viadatabis.Day & "/" & viadatabis.Year
            parase = Principale.DataMySql(viadatabis, "D")

            'operazione tbl02 insert update secoda dche record c'e' o meno
            Dim sSqlInsertTable02 As MySqlCommand = New MySqlCommand("INSERT INTO Table02 (CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,Data01) VALUES ('" & NUMfattuera & "',@CampoA2,@CampoA3,@CampoA4,@CampoA5,@Data01)", objConnection)
            ' CampoA1 is fixed to the ID in the SQL text, and the other four columns take the same
            ' text boxes as the update branch.
            sSqlInsertTable02.Parameters.AddWithValue("@CampoA2", CampoA2)
            sSqlInsertTable02.Parameters.AddWithValue("@CampoA3", CampoA5)
            sSqlInsertTable02.Parameters.AddWithValue("@CampoA4", CampoA4)
            sSqlInsertTable02.Parameters.AddWithValue("@CampoA5", CampoA1)
            sSqlInsertTable02.Parameters.AddWithValue("@Data01", parase)
            Dim myscalar6 As MySqlDataAdapter = sSqlInsertTable02.ExecuteScalar


        End If

        'Carica la fatture nello storico
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is checked again before the log insert so it is open when the
            ' Operazioni row is written.
            Call objConnection.Open()
        End If
        ' The user name written to the log is read from TextBox6 on the Principale form.
        Dim stringa_ins As String = Principale.TextBox6.Text
        ' Data holds the formatted date, and Ora holds that date followed by the time without zero
        ' padding. At 09:05:03, for example, the time part is "9:5:3".
        Dim sSqlSaveRecord As MySqlCommand = New MySqlCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);", objConnection)
        ' The log text names the DDT by the number and year shown in ComboBox7 and ComboBox1, not
        ' by its ID.
        sSqlSaveRecord.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        sSqlSaveRecord.Parameters.AddWithValue("@Utente", stringa_ins)
        Dim myScalar5 As MySqlDataAdapter = sSqlSaveRecord.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            ' Closing here, and again in Finally only if still open, leaves the connection closed
            ' whether or not an exception was raised.
            Call objConnection.Close()
        End If
        Finally
        'Chiude la connessione al db
        If objConnection.State = ConnectionState.Open Then
            ' Finally runs after both normal completion and an exception, so the shared connection
            ' is not left open either way.
            Call objConnection.Close()
        End If
        End Try

        ' A nonzero Err.Number shows a message box and appends one line to Error.log in the
        ' application's startup folder.
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim cesare As String = Application.StartupPath + "\Error.log"
            ' The log line holds day/month/year and hour:minute without padding, then the error
            ' number, Err.Erl, the form name and the description, ending in vbCrLf.
            File.AppendAllText(cesare, DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString() + " Ora:" + DateTime.Now.Hour.ToString() + ":" + DateTime.Now.Minute.ToString() + " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCrLf)

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Only digits, Backspace (code 8) and the decimal comma reach TextBox15. Any other key is
    ''' marked handled and dropped.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = Asc(",") Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' TextBox15 is cleared only when it holds exactly "0,00". Any other content is left as it is.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick

        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' This uses the same filter as TextBox15: digits, Backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = Asc(",") Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The "0,00" placeholder is cleared on click so the user can type over an empty box. Any other
    ''' value is kept.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick

        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' This uses the same filter as TextBox15 and TextBox16: digits, Backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = Asc(",") Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' The box is emptied only when it holds exactly "0,00". Real amounts stay as they are.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick

        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If

    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Every keypress is swallowed, so the year can only be chosen from the list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs for any year except the "Selezionare" prompt. Picking a new year reopens the month
    ''' choice and disables and empties the number choice until it is filled again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        'Permette di riempire la lista dopo la scelta dell'anno.
        If Not ComboBox1.Text = "Selezionare" Then
            ComboBox9.Enabled = True
            ' The month list is refilled for the year just chosen before the number combo is
            ' reset.
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            ' cancellafattura is called after ComboBox7 has been cleared, so it runs with no DDT
            ' number selected.
            cancellafattura()
        End If

    End Sub


End Class
