' Turns each row of DataGridView1 into a stored invoice. First comes a Fatture header row; then
' come sender, VAT-rate, customer, body-line, cross-reference and activity-log rows, all keyed to
' the new invoice ID. For each row the Fatture insert must run first, and its ID is read back by
' number, year and numbering suffix, so every later insert depends on that lookup. Item lines come
' from DataGridView2 rows that match the invoice key, with CODICE taken from DataGridView3 and
' per-item discounts or surcharges summed from DataGridView16. DataGridView6 adds one overall
' discount or surcharge line and DataGridView5 adds "Cassa Previd." lines. All statements share
' objConnection, which is opened on entry and closed in the Finally block.
Imports System.Data.OleDb
Imports System.Globalization

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sender fields written to IntestazioneFattura come from TextBox13, 23, 25, 26, 11 and 12;
    ''' RadioButton1 picks the customer Intestazione code; DataGridView2, 3 and 16 supply item
    ''' lines, CODICE values and per-item adjustments.
    ''' </summary>
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView16 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Reads DataGridView1 by column: 1 is the key matched in the other grids, 3 is the date text
    ''' for the log, 4 a date string, 5 the invoice number and 6 the numbering suffix.
    ''' </summary>
    Private Sub emettifatturaNORMALE()
        ' Opening only when Closed lets the method run whether or not the shared connection was
        ' already open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Try
        Dim i As Integer
        Dim contatore As Integer
        For i = 0 To DataGridView1.RowCount - 1
            ' The cell is converted implicitly to Integer; a non-numeric value throws and the
            ' Finally block still closes the connection.
            contatore = DataGridView1(5, i).Value
            Dim numerod As String = DataGridView1(1, i).Value
            ' Substring positions expect text laid out as yyyy-MM-dd...: day at 8-9, month at 5-6,
            ' year at 0-3. Shorter text throws ArgumentOutOfRangeException.
            Dim giornod As Integer = DataGridView1(4, i).Value.ToString.Substring(8, 2)
            Dim mesed As Integer = DataGridView1(4, i).Value.ToString.Substring(5, 2)
            Dim annod As Integer = DataGridView1(4, i).Value.ToString.Substring(0, 4)
            Dim Query As String
            Query = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione) VALUES"
            ' Pagamento and ARTIVA are stored empty and ST, SIN, SIM as zero. Appending "" turns a
            ' Nothing suffix into an empty Numerazione.
            Query = Query & " (" & contatore & "," & giornod & "," & mesed & "," & annod & ",'',0,0,0,'','" & CStr(DataGridView1(6, i).Value & "").Replace("'", "''") & "')"
            Dim objCmd001 As New OleDbCommand(Query, objConnection)
            Dim objDR1 As OleDbDataAdapter
            ' Runs the insert; the returned value is never read.
            objDR1 = objCmd001.ExecuteScalar()
            Dim valutatata61251 As String = ""
            ' A non-blank suffix becomes "/suffix" in the heading description, e.g. number 12 with
            ' suffix A gives "N°12/A". Trim(" ") strips only spaces.
            If CStr(DataGridView1(6, i).Value & "").Trim(" ") <> "" Then
                valutatata61251 = "/" & CStr(DataGridView1(6, i).Value & "").Replace("'", "''")
            End If

            'inserisco nella tabella Intestazione
            Dim MittenteNom As String = TextBox13.Text.Replace("'", "''")
            Dim MittenteNS As String = TextBox23.Text.Replace("'", "''")
            Dim MittenteCivico As String = TextBox24.Text.Replace("'", "''")
            Dim MittenteCAP As String = TextBox25.Text.Replace("'", "''")
            Dim MittenteCitta As String = TextBox26.Text.Replace("'", "''")
            Dim MittenteStato As String = ComboBox3.Text.Replace("'", "''")
            Dim MittenteLogo As String
            Dim MittenteRea As String
            Dim MittenteIva As String = TextBox11.Text.Replace("'", "''")
            Dim MittenteCodFis As String = TextBox12.Text.Replace("'", "''")
            ' Registration and logo are always stored as empty strings.
            MittenteRea = ""
            MittenteLogo = ""
            Dim IDDelleFattura As Integer
            'prendo l'ID fattura che mi servirà dopo per inserire tutte le info nelle altre tabelle 
            Query = "SELECT ID FROM Fatture WHERE Numero=" & contatore & " AND Anno=" & annod & " AND Numerazione='" & CStr(DataGridView1(6, i).Value & "").Replace("'", "''") & "' ORDER BY ID DESC"
            Dim objcmd002 As New OleDbCommand(Query, objConnection)
            Dim imp002 As OleDbDataReader
            imp002 = objcmd002.ExecuteReader
            ' The result of Read is not checked; if nothing matched, reading column 0 throws.
            imp002.Read()
            IDDelleFattura = imp002(0)
            imp002.Close()
            Query = "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & IDDelleFattura & ",'" & MittenteNom & "','" & MittenteNS & "','" & MittenteCivico & "','" & MittenteCAP & "','" & MittenteCitta & "','" & MittenteStato & "','" & MittenteIva & "','" & MittenteCodFis & "','" & MittenteRea & "','" & MittenteLogo & "')"
            Dim objcmd003 As New OleDbCommand(Query, objConnection)
            Dim objDR2 As OleDbDataAdapter
            objDR2 = objcmd003.ExecuteScalar()


            'INSERISCO LE IVE DELLE FATTURA
            Query = "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & IDDelleFattura & ",?,?,?,?)"
            Dim objcmd1233 As New OleDbCommand(Query, objConnection)
            ' Invariant-culture parsing with NumberStyles.Float accepts "22.5" but throws
            ' FormatException on "22,5", because Float does not allow a thousands separator.
            objcmd1233.Parameters.AddWithValue("@IVA1", Double.Parse(My.Forms.Principale.IVA1.Text, NumberStyles.Float, CultureInfo.InvariantCulture))
            objcmd1233.Parameters.AddWithValue("@IVA2", Double.Parse(My.Forms.Principale.IVA2.Text, NumberStyles.Float, CultureInfo.InvariantCulture))
            objcmd1233.Parameters.AddWithValue("@IVA3", Double.Parse(My.Forms.Principale.IVA3.Text, NumberStyles.Float, CultureInfo.InvariantCulture))
            objcmd1233.Parameters.AddWithValue("@IVA4", Double.Parse(My.Forms.Principale.IVA4.Text, NumberStyles.Float, CultureInfo.InvariantCulture))
            Dim objDR1233 As OleDbDataAdapter
            objDR1233 = objcmd1233.ExecuteScalar()

            Dim Selezione As Object = ""
            ' The code stored in ClienteFattura.Intestazione is "R" when RadioButton1 is checked
            ' and "CN" otherwise.
            If RadioButton1.Checked = True Then
                Selezione = "R"
            Else : Selezione = "CN"
            End If

            'INSERISCO LE INFORMAZIONI DEL CLIENTE CHE ANDRANNO POI NEL NODO CessionarioCommittente
            'Scrivo la Query
            Query = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome," ' indico tutte le colone che ho intenzione di riempire
            Query = Query & "Nome,Via,N,CAP,"
            Query = Query & "Città,Piva,CF,"
            Query = Query & "Stato,Provincia,Intestazione) VALUES " ' indico tutte le colone che ho intenzione di riempire
            ' Values must follow the column list order: TextBox54, 52, 53, 63, 62, 61, 60, 56, 55,
            ' then ComboBox8, TextBox59 and Selezione.
            Query = Query & "(" & IDDelleFattura & ",'" & TextBox54.Text.Replace("'", "''") & "','" & TextBox52.Text.Replace("'", "''") & "'," 'Rag Sociale Cognome
            Query = Query & "'" & TextBox53.Text.Replace("'", "''") & "','" & TextBox63.Text.Replace("'", "''") & "','" & TextBox62.Text.Replace("'", "''") & "','" & TextBox61.Text.Replace("'", "''") & "'" 'Nome Via N CAP
            Query = Query & ",'" & TextBox60.Text.Replace("'", "''") & "','" & TextBox56.Text.Replace("'", "''") & "','" & TextBox55.Text.Replace("'", "''") & "'" 'citta piva cf
            Query = Query & ",'" & ComboBox8.Text.Replace("'", "''") & "','" & TextBox59.Text.Replace("'", "''") & "','" & Selezione & "')"
            'Eseguo la Query
            Dim objcmd004 As New OleDbCommand(Query, objConnection)
            Dim objDR3 As OleDbDataAdapter
            objDR3 = objcmd004.ExecuteScalar()



            ' This value fills the AliquotaIVA column; it stays 0 for the heading line.
            Dim totaledovutoconivapertwee3 As Double
            Dim Descrizione As String
            totaledovutoconivapertwee3 = 0
            Descrizione = "Fattura Elettronica N°" & contatore & valutatata61251 & " Anno:" & annod & ""
            'CONT DESCRIZIONE PREZ3 E UN DA INSERIRE
            Dim Un As String = ""
            Dim QtUnitaria As String = "0"
            Dim prez1 As String = ""
            Dim PrezUnitario As String = "0"
            Dim PrezTotale As String = "0"
            Dim prez3 As String = "0"
            Dim prez2 As String = "0"
            ' The first body row is a heading line carrying the invoice description with zero
            ' quantity and prices, inserted before any item line.
            Query = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & IDDelleFattura & ",'" & Descrizione & "','" & Un & "','" & QtUnitaria & "','" & PrezUnitario & "','" & totaledovutoconivapertwee3 & "','" & prez2 & "','" & prez1 & "','" & PrezTotale & "')"
            Dim objCmd00100gjgfjfg As New OleDbCommand(Query, objConnection)
            Dim objDR23 As OleDbDataAdapter
            objDR23 = objCmd00100gjgfjfg.ExecuteScalar()

            'INSERISCO NELLA PARTE DI CONTENUTO FATTURA DA DOVE PRENDERO LO SCONTO  FATTO SU OGNI SINGOLO ARTICOLO
            'lo leggo da datagridview2  e faccio un inserimento 
            'RIPETO QUESTO SUL CASSO DELLO SCONTO TOTALE RILEVATO DA DATAGRIDIEW6
            'RIPETO ANCHE CHE RIGUARDA LA CASSA PREVIDENZIALA RIFERITA DALLA DATAGRIDVIEW5
            '----------------------------------------------------------------------------------
            Dim xy As Integer
            For xy = 0 To DataGridView2.RowCount - 1
                ' Only item rows whose column 1 equals this invoice's key are copied, so rows for
                ' other invoices in the grid are skipped.
                If DataGridView2(1, xy).Value = numerod Then
                    Descrizione = DataGridView2(5, xy).Value.ToString.Replace("'", "''")
                    Un = DataGridView2(7, xy).Value.ToString.Replace("'", "''")
                    ' Dots are replaced with commas, so "2.5" is stored as "2,5".
                    QtUnitaria = DataGridView2(6, xy).Value.ToString.Replace("'", "''").Replace(".", ",")
                    ' PrezzoUni and Prez3 both come from column 10, so the two stored values are
                    ' identical for item lines.
                    PrezUnitario = DataGridView2(10, xy).Value.ToString.Replace("'", "''").Replace(".", ",")
                    PrezTotale = DataGridView2(10, xy).Value.ToString.Replace("'", "''").Replace(".", ",")
                    ' The string is converted to Double under the current culture before dividing,
                    ' so "22" yields 0.22. The comma form reads as a decimal only where the
                    ' culture uses a comma separator.
                    totaledovutoconivapertwee3 = DataGridView2(12, xy).Value.ToString.Replace("'", "''").Replace(".", ",") / 100
                    'ORA PER IL SOTTOCODICE FACCIO UNA RICERCA SU CUSTOVIEW CHE MI RICAVA LO STOCCODICE
                    Dim s100 As Integer
                    prez1 = ""

                    ' The first DataGridView3 row matching on key (column 1) and item column 3
                    ' gives CODICE; Exit For keeps that first match, and no match leaves CODICE
                    ' empty.
                    For s100 = 0 To DataGridView3.RowCount - 1
                        If DataGridView3(1, s100).Value = DataGridView2(1, xy).Value And DataGridView3(2, s100).Value = DataGridView2(3, xy).Value Then
                            prez1 = DataGridView3(4, s100).Value.ToString.Replace("'", "''")
                            Exit For
                        End If
                    Next

                    Dim s112 As Integer
                    Dim PrezzoScontoTotaleSottoCodice As Double = 0

                    ' Every matching DataGridView16 row counts: "SC" subtracts and "MG" adds
                    ' column 5, and other types are ignored. For example, SC 5 and MG 2 give -3.
                    For s112 = 0 To DataGridView16.RowCount - 1
                        If DataGridView16(1, s112).Value = DataGridView2(1, xy).Value And DataGridView16(2, s112).Value = DataGridView2(3, xy).Value Then
                            Select Case DataGridView16(3, s112).Value
                                Case "SC"
                                    PrezzoScontoTotaleSottoCodice = PrezzoScontoTotaleSottoCodice - DataGridView16(5, s112).Value.ToString.Replace(".", ",")
                                Case "MG"
                                    PrezzoScontoTotaleSottoCodice = PrezzoScontoTotaleSottoCodice + DataGridView16(5, s112).Value.ToString.Replace(".", ",")
                            End Select
                        End If
                    Next

                    ' Rounds away from zero to two decimals, so -1.125 becomes -1.13. ToString
                    ' then uses the current culture's separator.
                    prez2 = Math.Round(PrezzoScontoTotaleSottoCodice, 2, MidpointRounding.AwayFromZero).ToString
                    Query = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & IDDelleFattura & ",'" & Descrizione & "','" & Un & "','" & QtUnitaria & "','" & PrezUnitario & "','" & totaledovutoconivapertwee3 & "','" & prez2 & "','" & prez1 & "','" & PrezTotale & "')"

                    Dim objCmd32874 As New OleDbCommand(Query, objConnection)
                    Dim objDR94823 As OleDbDataAdapter
                    objDR94823 = objCmd32874.ExecuteScalar()

                End If

            Next

            'ora qui devo riempire la parte dello sconto finale
            Dim controllo As Integer
            ' Marks whether any DataGridView6 row matched, so the overall line is written only
            ' when at least one did.
            controllo = 0
            Dim xy2 As Integer
            Dim PrezzoScontoTotale As Double = 0
            For xy2 = 0 To DataGridView6.RowCount - 1
                If DataGridView6(1, xy2).Value = numerod Then

                    ' CONT La casella SCONTI TOTALI con SC e la casella MAGGIORAZIONI TOTALI con MG
                    ' l'enasimo record con i dati totali:
                    Select Case DataGridView6(2, xy2).Value
                        Case "SC"
                            ' Same sign rule as the per-item sum: discounts lower the total and
                            ' surcharges raise it.
                            PrezzoScontoTotale = PrezzoScontoTotale - DataGridView6(4, xy2).Value.ToString.Replace(".", ",")
                        Case "MG"
                            PrezzoScontoTotale = PrezzoScontoTotale + DataGridView6(4, xy2).Value.ToString.Replace(".", ",")
                    End Select
                    controllo = 1

                End If
            Next
            'l'enesima colonna TOTALE
            PrezUnitario = Math.Round(PrezzoScontoTotale, 2, MidpointRounding.AwayFromZero).ToString.Replace(".", ",")

            ' Writes one line of quantity 1, unit "n" and rate 0, whose unit and total price are
            ' both the net amount. For example, SC 10 and MG 4 give -6.
            If controllo = 1 Then
                prez2 = "0"
                Descrizione = "Sconto/Maggiorazione Totale"
                Un = "n"
                QtUnitaria = "1"
                prez1 = ""
                PrezTotale = PrezUnitario
                totaledovutoconivapertwee3 = 0

                Query = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & IDDelleFattura & ",'" & Descrizione & "','" & Un & "','" & QtUnitaria & "','" & PrezUnitario & "','" & totaledovutoconivapertwee3 & "','" & prez2 & "','" & prez1 & "','" & PrezTotale & "')"
                Dim objCmd32123 As New OleDbCommand(Query, objConnection)
                Dim objDR100 As OleDbDataAdapter
                objDR100 = objCmd32123.ExecuteScalar()
            End If

            Dim xy3 As Integer
            ' Each matching DataGridView5 row becomes its own line: column 2 extends the
            ' description, column 3 gives the amount and column 4 divided by 100 the rate.
            For xy3 = 0 To DataGridView5.RowCount - 1
                If DataGridView5(1, xy3).Value = numerod Then
                    prez2 = "0"
                    prez1 = ""
                    Descrizione = "Cassa Previd. - " & DataGridView5(2, xy3).Value.ToString.Replace("'", "''")
                    Un = "n"
                    QtUnitaria = "1"
                    PrezUnitario = DataGridView5(3, xy3).Value.ToString.Replace("'", "''").Replace(".", ",")
                    PrezTotale = DataGridView5(3, xy3).Value.ToString.Replace("'", "''").Replace(".", ",")
                    totaledovutoconivapertwee3 = DataGridView5(4, xy3).Value.ToString.Replace("'", "''").Replace(".", ",") / 100
                    Query = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & IDDelleFattura & ",'" & Descrizione & "','" & Un & "','" & QtUnitaria & "','" & PrezUnitario & "','" & totaledovutoconivapertwee3 & "','" & prez2 & "','" & prez1 & "','" & PrezTotale & "')"
                    Dim objCmd32874231 As New OleDbCommand(Query, objConnection)
                    Dim objDR984523 As OleDbDataAdapter
                    objDR984523 = objCmd32874231.ExecuteScalar()

                End If
            Next
            'ASSOCIO NEL DB IL NUEMERODI FATTURA AL CODICE SDI DELLA STESSA
            Dim numeroconsufisso As String
            ' Table01 pairs the database ID with the invoice number, both quoted as text.
            numeroconsufisso = CStr(contatore)
            Query = "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('" & IDDelleFattura & "','" & numeroconsufisso & "')"
            Dim objCmd00539299573 As New OleDbCommand(Query, objConnection)
            Dim objDR86999445 As OleDbDataAdapter
            objDR86999445 = objCmd00539299573.ExecuteScalar()

            'INSERIAMO LE ATTIIVTà NELLA TABELLA OPERAZIONI
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The user name is read from the Principale form's TextBox6, not from this form's
            ' TextBox6.
            Dim NomeUtente19942 As String = My.Forms.Principale.TextBox6.Text
            NomeUtente19942 = NomeUtente19942.Replace("'", "''")
            Dim Data800000441 As String
            ' Date and hour:minute come from Now. Minutes are not zero-padded, so five past nine
            ' is stored as "9:5". The date text follows the current culture.
            Data800000441 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":"
            Data800000441 = Data800000441 & Now.Minute & "','" & "Emessa la Fattura Elettronica N°" & contatore & " del " & CStr(DataGridView1(3, i).Value & "").Replace("'", "''") & "','" & NomeUtente19942 & "');"
            Query = Data800000441
            Dim objCmdb As New OleDbCommand(Query, Me.objConnection)
            Dim objDr1b As OleDbDataAdapter
            objDr1b = objCmdb.ExecuteScalar


        Next

        ' The work is not done in a transaction. If one row throws, the invoices already inserted
        ' stay in the database, and the connection is still closed.
        Finally
        ' There is no Catch, so an exception still reaches the caller after the connection is
        ' closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try


    End Sub

End Class
