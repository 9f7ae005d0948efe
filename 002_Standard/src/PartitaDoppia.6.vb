Partial Class PartitaDoppia
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the generated ledger rows in four passes: issued invoices, fiscal receipts,
    ''' purchase invoices and till receipts. No transaction wraps the work, so an exception part way
    ''' leaves the ledger cleared and only partly refilled.
    ''' </summary>
    Private Sub AggiornaSituazionecontabile()
        ' The method opens the connection itself when it is closed and closes it at the end, so
        ' callers get it back closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Only generated rows are deleted; rows with IDProvenienza = 0 survive every rebuild, so
        ' anything posted from a source document must carry a non-zero IDProvenienza or it will
        ' pile up.
        Dim SQLStr As String = "DELETE FROM PartitaDoppia WHERE IDProvenienza<>0"
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
        Dim rs = cmd.ExecuteReader()

        SQLStr = "SELECT count(*) FROM Fatture"
        Dim cm As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
        Dim ris As OleDb.OleDbDataReader = cm.ExecuteReader()
        ris.Read()
        Dim NumRecord As Integer = ris(0)
        ris.Close()

        Dim indi As Integer
        Dim malfatt As Integer

        If NumRecord > 0 Then
            SQLStr = "SELECT ID,Pagamento,Giorno,Mese,Anno,Numero,Numerazione,Pagata FROM Fatture"
            Dim cm1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
            Dim ris1 As OleDb.OleDbDataReader = cm1.ExecuteReader()
            ' The loop runs on the count taken earlier, not on Read's result. The row count must
            ' not change between the count query and this reader.
            For indi = 0 To (NumRecord - 1)
                ris1.Read()
                ' Builds a "day/month/year" string and lets VB convert it to Date using the
                ' current culture. For example, Giorno 5, Mese 3, Anno 2020 gives "5/3/2020",
                ' which is read as 5 March only under a day-first culture.
                Dim DataFatt As Date = ris1(2) & "/" & ris1(3) & "/" & ris1(4)
                SQLStr = "SELECT Piva,CF,RagSociale,Cognome,Nome FROM ClienteFattura WHERE Fattura=?"
                Dim cm2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cm2, ris1(0))
                Dim ris2 As OleDb.OleDbDataReader = cm2.ExecuteReader()
                ris2.Read()

                Dim clifatt As Integer = 0

                Dim risOK As OleDb.OleDbDataReader
                ' Quotes are doubled because these values are spliced into the SQL text rather
                ' than passed as parameters. The account is matched on VAT number or tax code.
                SQLStr = "SELECT count(*) FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                Dim cmOK As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                risOK = cmOK.ExecuteReader()
                risOK.Read()
                Dim nfoOK As Integer = risOK(0)
                risOK.Close()

                ' When several accounts match, the ID of the first row returned is used.
                If nfoOK > 0 Then
                    SQLStr = "SELECT ID FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK1 As OleDb.OleDbDataReader = cmOK1.ExecuteReader()
                    risOK1.Read()
                    clifatt = risOK1(0)
                    risOK1.Close()
                Else
                    ' The account name is the company name, or "surname name" when the company
                    ' name is empty.
                    Dim ragsoc As String = ""
                    If ris2(2) <> "" Then
                        ragsoc = ris2(2).ToString .Replace ("'","''")
                    Else
                        ragsoc = ris2(3).ToString .Replace ("'","''") & " " & ris2(4).ToString .Replace ("'","''")
                    End If
                    ' The new account's ID is not returned by the INSERT, so it is read back with
                    ' the same lookup used above.
                    SQLStr = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & ragsoc & "','" & ris2(0).ToString .Replace ("'","''") & "','" & ris2(1).ToString .Replace ("'","''") & "','','Cliente',0,0)"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK1 As OleDb.OleDbDataAdapter = cmOK1.ExecuteScalar()

                    SQLStr = "SELECT ID FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                    Dim cmOK2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK2 As OleDb.OleDbDataReader = cmOK2.ExecuteReader()
                    risOK2.Read()
                    clifatt = risOK2(0)
                    risOK2.Close()
                End If

                ris2.Close()

                SQLStr = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=?"
                Dim cm4 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cm4, ris1(0))
                Dim ris4 As OleDb.OleDbDataReader = cm4.ExecuteReader()
                ris4.Read()
                Dim nfv As Integer = ris4(0)
                ris4.Close()

                If nfv > 0 Then
                    'inserimento del versante
                    SQLStr = "SELECT Descrizione,Quantità,Prez3,AliquotaIVA FROM ContenutoFattura WHERE Fattura=?"
                    Dim cm5 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    AggiungiParametri(cm5, ris1(0))
                    Dim ris5 As OleDb.OleDbDataReader = cm5.ExecuteReader()
                    For malfatt = 0 To (nfv - 1)
                        ris5.Read()
                        ' Lines with zero or negative quantity post nothing.
                        If ris5(1) > 0 Then
                            ' For an issued invoice, each line is credited (Avere) to account 1
                            ' and, only when Pagata is exactly "SI", debited (Dare) to the
                            ' customer account.
                            SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES (1,?,'Avere',?,?,?,?,'Fattura',?,?)"
                            Dim cmOK6 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                            ' Imponibile is quantity times unit price rounded to 3 decimals, e.g.
                            ' 2 × 12.345 = 24.69. The VAT rate is stored times 100, so 0.22
                            ' becomes 22.
                            AggiungiParametri(cmOK6, ris5(0).ToString, ris1(1).ToString, CStr(Math.Round(ris5(1) * ris5(2), 3)), CStr(ris5(3) * 100), CStr(DataFatt), ris1(0), "Fattura Emessa N°" & ris1(5) & "/" & ris1(4) & " " & ris1(6))
                            Dim risOK6 As OleDb.OleDbDataAdapter = cmOK6.ExecuteScalar()
                            ' The comparison is exact and case-sensitive, so values such as "si"
                            ' or "SI " count as unpaid.
                            If ris1(7).ToString = "SI" Then


                                SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES (?,?,'Dare',?,?,?,?,'Fattura',?,?)"
                                Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                                AggiungiParametri(cmOK1, clifatt, ris5(0).ToString, ris1(1).ToString, CStr(Math.Round(ris5(1) * ris5(2), 3)), CStr(ris5(3) * 100), CStr(DataFatt), ris1(0), "Fattura Emessa N°" & ris1(5) & "/" & ris1(4) & " " & ris1(6))
                                Dim risOK1 As OleDb.OleDbDataAdapter = cmOK1.ExecuteScalar()

                            End If
                        End If
                    Next
                    ' Each line reader is closed before the next document, because the next
                    ' document issues new commands on the same connection.
                    ris5.Close()
                End If
            Next
            ris1.Close()
        End If

        SQLStr = "SELECT count(*) FROM RicevuteFiscali"
        Dim cm1ric As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
        Dim ris1ric As OleDb.OleDbDataReader = cm1ric.ExecuteReader()
        ris1ric.Read()
        Dim NumRecordRIC As Integer = ris1ric(0)
        ris1ric.Close
        If NumRecordRIC > 0 Then
            ' Numero is selected twice to keep the column positions of the Fatture query. Index 6
            ' does not appear in the receipt note.
            SQLStr = "SELECT ID,Pagamento,Giorno,Mese,Anno,Numero,Numero,Pagata FROM RicevuteFiscali"
            Dim cm1Rc As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
            Dim ris1Rc As OleDb.OleDbDataReader = cm1Rc.ExecuteReader()
            For indi = 0 To (NumRecordRIC - 1)
                ris1Rc.Read()
                Dim DataFatt As Date = ris1Rc(2) & "/" & ris1Rc(3) & "/" & ris1Rc(4)
                SQLStr = "SELECT Piva,CF,RagSociale,Cognome,Nome FROM ClienteRicevutaFiscale WHERE Fattura=?"
                Dim cm2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cm2, ris1Rc(0))
                Dim ris2 As OleDb.OleDbDataReader = cm2.ExecuteReader()
                ris2.Read()

                Dim clifatt As Integer = 0

                Dim risOK As OleDb.OleDbDataReader
                SQLStr = "SELECT count(*) FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                Dim cmOK As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                risOK = cmOK.ExecuteReader()
                risOK.Read()
                Dim nfoOK As Integer = risOK(0)
                risOK.Close()

                If nfoOK > 0 Then
                    SQLStr = "SELECT ID FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK1 As OleDb.OleDbDataReader = cmOK1.ExecuteReader()
                    risOK1.Read()
                    clifatt = risOK1(0)
                    risOK1.Close()
                Else
                    Dim ragsoc As String = ""
                    If ris2(2) <> "" Then
                        ragsoc = ris2(2).ToString .Replace ("'","''")
                    Else
                        ragsoc = ris2(3).ToString .Replace ("'","''") & " " & ris2(4).ToString .Replace ("'","''")
                    End If
                    SQLStr = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & ragsoc & "','" & ris2(0).ToString .Replace ("'","''") & "','" & ris2(1).ToString .Replace ("'","''") & "','','Cliente',0,0)"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK1 As OleDb.OleDbDataAdapter = cmOK1.ExecuteScalar()

                    SQLStr = "SELECT ID FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                    Dim cmOK2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK2 As OleDb.OleDbDataReader = cmOK2.ExecuteReader()
                    risOK2.Read()
                    clifatt = risOK2(0)
                    risOK2.Close()
                End If

                ris2.Close()

                SQLStr = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=?"
                Dim cm4 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cm4, ris1Rc(0))
                Dim ris4 As OleDb.OleDbDataReader = cm4.ExecuteReader()
                ris4.Read()
                Dim nfv As Integer = ris4(0)
                ris4.Close()

                If nfv > 0 Then
                    'inserimento del versante
                    SQLStr = "SELECT Descrizione,Quantità,prez3,AliquotaIVA FROM ContenutoRicevutaFiscale WHERE Fattura=?"
                    Dim cm5 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    AggiungiParametri(cm5, ris1Rc(0))
                    Dim ris5 As OleDb.OleDbDataReader = cm5.ExecuteReader()
                    For malfatt = 0 To (nfv - 1)
                        ris5.Read()

                        If ris5(1) > 0 Then

                            SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES (1,?,'Avere',?,?,?,?,'RicevutaFiscale',?,?)"
                            ' Receipt lines follow the same posting rule as issued invoices:
                            ' credit to account 1, and a debit to the customer only when Pagata is
                            ' "SI".
                            Dim cmOK6 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                            AggiungiParametri(cmOK6, ris5(0).ToString, ris1Rc(1).ToString, CStr(Math.Round(ris5(1) * ris5(2), 3)), CStr(ris5(3) * 100), CStr(DataFatt), ris1Rc(0), "Ricevuta Fiscale Emessa N°" & ris1Rc(5) & "/" & ris1Rc(4))
                            Dim risOK6 As OleDb.OleDbDataAdapter = cmOK6.ExecuteScalar()

                            If ris1Rc(7).ToString = "SI" Then
                                SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES (?,?,'Dare',?,?,?,?,'RicevutaFiscale',?,?)"
                                Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                                AggiungiParametri(cmOK1, clifatt, ris5(0).ToString, ris1Rc(1).ToString, CStr(Math.Round(ris5(1) * ris5(2), 3)), CStr(ris5(3) * 100), CStr(DataFatt), ris1Rc(0), "Ricevuta Fiscale Emessa N°" & ris1Rc(5) & "/" & ris1Rc(4))
                                Dim risOK1 As OleDb.OleDbDataAdapter = cmOK1.ExecuteScalar()
                            End If
                        End If
                    Next
                    ris5.Close()
                End If

            Next
            ris1Rc.close()
        End If
        'CODICE PER LE FATTURE ACQUISTO E RICEVUTE
        SQLStr = "SELECT count(*) FROM FattureR"
        Dim cm1_A As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
        Dim ris1_A As OleDb.OleDbDataReader = cm1_A.ExecuteReader()
        ris1_A.Read()
        Dim NumRecord_A As Integer = ris1_A(0)
        ris1_A.Close()


        If NumRecord_A > 0 Then
            SQLStr = "SELECT ID,Pagamento,Giorno,Mese,Anno,Numero,Numerazione,Pagata FROM FattureR"
            Dim cm1_B As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
            Dim ris1_B As OleDb.OleDbDataReader = cm1_B.ExecuteReader()


            For indi = 0 To (NumRecord_A - 1)
                ris1_b.Read()
                Dim DataFatt As Date = ris1_b(2) & "/" & ris1_b(3) & "/" & ris1_b(4)
                ' Nome is repeated to fill positions 2 to 4, so the account-name logic below reads
                ' the same indexes as in the customer passes.
                SQLStr = "SELECT Piva,CF,Nome,Nome,Nome FROM IntestazioneFatturaR WHERE Fattura=?"
                Dim cm2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cm2, ris1_B(0))
                Dim ris2 As OleDb.OleDbDataReader = cm2.ExecuteReader()
                ris2.Read()

                Dim clifatt As Integer = 0

                Dim risOK As OleDb.OleDbDataReader
                SQLStr = "SELECT count(*) FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                Dim cmOK As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                risOK = cmOK.ExecuteReader()
                risOK.Read()
                Dim nfoOK As Integer = risOK(0)
                risOK.Close()

                If nfoOK > 0 Then
                    SQLStr = "SELECT ID FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK1 As OleDb.OleDbDataReader = cmOK1.ExecuteReader()
                    risOK1.Read()
                    clifatt = risOK1(0)
                    risOK1.Close()
                Else
                    Dim ragsoc As String = ""
                    If ris2(2) <> "" Then
                        ragsoc = ris2(2).ToString .Replace ("'","''")
                    Else
                        ragsoc = ris2(3).ToString .Replace ("'","''") & " " & ris2(4).ToString .Replace ("'","''")
                    End If
                    ' Accounts created in the purchase pass are also tagged 'Cliente'.
                    SQLStr = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & ragsoc & "','" & ris2(0).ToString .Replace ("'","''") & "','" & ris2(1).ToString .Replace ("'","''") & "','','Cliente',0,0)"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK1 As OleDb.OleDbDataAdapter = cmOK1.ExecuteScalar()

                    SQLStr = "SELECT ID FROM ContiPD WHERE (Piva='" & ris2(0).ToString .Replace ("'","''") & "' AND Piva<>"") OR (CF='" & ris2(1).ToString .Replace ("'","''") & "' AND FC<>"")"
                    Dim cmOK2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    Dim risOK2 As OleDb.OleDbDataReader = cmOK2.ExecuteReader()
                    risOK2.Read()
                    clifatt = risOK2(0)
                    risOK2.Close()
                End If

                ris2.Close()

                SQLStr = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=?"
                Dim cm4_B As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cm4_B, ris1_B(0))
                Dim ris4_B As OleDb.OleDbDataReader = cm4_B.ExecuteReader()
                ris4_B.Read
                Dim nfv As Integer = ris4_b(0)
                ris4_B.Close()

                If nfv > 0 Then
                    'inserimento del versante
                    SQLStr = "SELECT Descrizione,Quantità,PrezzoUni,AliquotaIVA FROM ContenutoFatturaR WHERE Fattura=?"
                    Dim cm5_b As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    AggiungiParametri(cm5_b, ris1_B(0))
                    Dim ris5_b As OleDb.OleDbDataReader = cm5_b.ExecuteReader()
                    For malfatt = 0 To (nfv - 1)
                        ris5_b.Read()

                        If ris5_b(1) > 0 Then

                            ' Purchase invoices post the opposite way round. Each line is credited
                            ' to the supplier account and, only when Pagata is "SI", debited to
                            ' account 1.
                            SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES (?,?,'Avere',?,?,?,?,'FatturaR',?,?)"
                            Dim cmOK6 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                            AggiungiParametri(cmOK6, clifatt, ris5_B(0).ToString, ris1_B(1).ToString, CStr(Math.Round(ris5_B(1) * ris5_B(2), 3)), CStr(ris5_B(3) * 100), CStr(DataFatt), ris1_B(0), "Fattura Ricevuta N°" & ris1_B(5) & "/" & ris1_B(4) & " " & ris1_B(6))
                            Dim risOK6 As OleDb.OleDbDataAdapter = cmOK6.ExecuteScalar()

                            If ris1_b(7).ToString = "SI" Then
                                SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES (1,?,'Dare',?,?,?,?,'FatturaR',?,?)"
                                Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                                AggiungiParametri(cmOK1, ris5_B(0).ToString, ris1_B(1).ToString, CStr(Math.Round(ris5_B(1) * ris5_B(2), 3)), CStr(ris5_B(3) * 100), CStr(DataFatt), ris1_B(0), "Fattura Ricevuta N°" & ris1_B(5) & "/" & ris1_B(4) & " " & ris1_B(6))
                                Dim risOK1 As OleDb.OleDbDataAdapter = cmOK1.ExecuteScalar()

                            End If

                        End If
                    Next
                    ris5_B.Close()
                End If

            Next
            ris1_B.Close()
        End If

        'CODICE PER LO STORICO DELLE VENDITE
        SQLStr = "SELECT count(*) FROM StoricoListaVendite WHERE CH='S'"
        Dim cmSc As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr,objConnection)
        Dim risSc As OleDb.OleDbDataReader = cmSc.ExecuteReader()
        risSc.Read
        Dim NumeroScontrini As Integer = risSc(0)
        risSc.Close()
        If NumeroScontrini > 0 then
            SQLStr = "SELECT ID,ModPag,DataLista,IDLista,Qta,NumScontrino FROM StoricoListaVendite WHERE CH='S'"
            Dim cmSc1 As OleDb.OleDbcommand = New OleDb.OleDbCommand (SQLStr,objConnection)
            Dim risSc1 As OleDb.OleDbDataReader = cmSc1.ExecuteReader()
            ' L1 only counts rows; each row is fetched by the Read below.
            For L1 = 0 to NumeroScontrini - 1
                Dim fatturato as string
                Dim ricevuto as string
                risSc1.Read
                SQLStr = "SELECT Count(*) FROM Table01 WHERE CampoA8=? And CampoA7<>''"
                Dim cmSc2 As OleDb.OleDbcommand = New OleDb.OleDbCommand (SQLStr,objConnection)
                AggiungiParametri(cmSc2, risSc1(5).ToString)
                Dim risSc2 As OleDb.OleDbDataReader = cmSc2.ExecuteReader()
                risSc2.Read
                ' A receipt number found in Table01 under CampoA8 with a non-empty CampoA7, or
                ' under CampoA2 with a non-empty CampoA1, is skipped and posts nothing.
                If risSc2(0) > 0 then
                    fatturato = "SI"
                Else
                    fatturato = ""
                End If
                risSc2.close()
                SQLStr = "SELECT Count(*) FROM Table01 WHERE CampoA2=? And CampoA1<>''"
                Dim cmSc3 As OleDb.OleDbcommand = New OleDb.OleDbCommand (SQLStr,objConnection)
                AggiungiParametri(cmSc3, risSc1(5).ToString)
                Dim risSc3 As OleDb.OleDbDataReader = cmSc3.ExecuteReader()
                risSc3.Read
                If risSc3(0) > 0 Then
                    ricevuto = "SI"
                Else
                    ricevuto = ""
                End If
                risSc3.Close()
                If fatturato = "SI" or ricevuto = "SI" then
                    Continue For
                End If
                ' DataLista is converted straight to Date; a null value would fail here.
                Dim datascontrino as date = risSc1(2)
                ' Every till receipt is debited to the single account named in ComboBox3. It must
                ' hold the intended account description before this runs, and the account is
                ' created when missing.
                SQLStr = "SELECT count(*) FROM ContiPD WHERE (Descrizione=?)"
                Dim cmp As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                AggiungiParametri(cmp, ComboBox3.Text)
                Dim risp As OleDb.OleDbDataReader = cmp.ExecuteReader()
                risp.Read()
                Dim nfoOK As Integer = risp(0)
                risp.Close()

                Dim cpso As Integer = 0
                
                If nfoOK > 0 Then
                    SQLStr = "SELECT ID FROM ContiPD WHERE (Descrizione=?)"
                    Dim cmp1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    AggiungiParametri(cmp1, ComboBox3.Text)
                    Dim risp1 As OleDb.OleDbDataReader = cmp1.ExecuteReader()
                    risp1.Read()
                    cpso = risp1(0)
                    risp1.Close()
                Else
                    Dim ragsoc As String = ComboBox3.Text
                    SQLStr = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES (?,'','','','Cliente',0,0)"
                    Dim ComandoOK As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    AggiungiParametri(ComandoOK, ragsoc)
                    Dim RisOK2 As OleDb.OleDbDataAdapter = ComandoOK.ExecuteScalar()

                    SQLStr = "SELECT ID FROM ContiPD WHERE (Descrizione=?)"
                    Dim cmOK1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr, objConnection)
                    AggiungiParametri(cmOK1, ComboBox3.Text)
                    Dim risOK1 As OleDb.OleDbDataReader = cmOK1.ExecuteReader()
                    risOK1.Read()
                    cpso = risOK1(0)
                    risOK1.Close()
                End If
                
                ' The row is read again by its ID to get PrezzoUnitario and IVA, which the outer
                ' query does not select.
                SQLStr = "SELECT count(*) FROM StoricoListaVendite WHERE CH='S' AND ID=?"
                Dim cs As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr,objConnection)
                AggiungiParametri(cs, risSc1(0))
                Dim rsc As OleDb.OleDbDataReader = cs.ExecuteReader()
                rsc.read()
                Dim nms as Integer = rsc(0)
                rsc.Close()
                If nms > 0 Then
                    SQLStr = "SELECT ID,ModPag,DataLista,IDLista,Qta,PrezzoUnitario,IVA FROM StoricoListaVendite WHERE CH='S' AND ID=?"
                    Dim csm As OleDb.OleDbCommand = New OleDb.OleDbCommand(SQLStr,objconnection)
                    AggiungiParametri(csm, risSc1(0))
                    Dim rsm As OleDb.OleDbDataReader = csm.ExecuteReader()
                    For sottopagamento = 0 to nms - 1
                        rsm.Read
                        If rsm(4) > 0 Then
                            ' Till receipts always post both sides, with no paid check. The IVA
                            ' value is written as stored, without the ×100 scaling used for
                            ' invoices.
                            SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) " & _
                                "VALUES (1,?,'Avere',?,?,?,?,'Scontrini',?,?)"
                            Dim comando As OleDb.OleDbCommand = New OleDb.OleDbCommand (SQLStr,objConnection)
                            ' Descrizione receives the history row ID, and the note shows IDLista
                            ' rather than NumScontrino.
                            AggiungiParametri(comando, rsm(0).ToString, risSc1(1).ToString, CStr(Math.Round(rsm(4)*rsm(5),3)), rsm(6).ToString, CStr(datascontrino), risSc1(0), "Scontrino N°" & rsm(3))
                            Dim risp2 As OleDb.OleDbDataAdapter = comando.ExecuteScalar()
                        

                            SQLStr = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) " & _
                                "VALUES (?,?,'Dare',?,?,?,?,'Scontrini',?,?)"
                            Dim comando1 As OleDb.OleDbCommand = New OleDb.OleDbCommand (SQLStr,objConnection)
                            AggiungiParametri(comando1, cpso, rsm(0).ToString, risSc1(1).ToString, CStr(Math.Round(rsm(4)*rsm(5),3)), rsm(6).ToString, CStr(datascontrino), risSc1(0), "Scontrino N°" & rsm(3))
                            Dim risp3 As OleDb.OleDbDataAdapter = comando1.ExecuteScalar()
                        End If
                    Next
                    rsm.close()
                End If
            Next
            risSc1.Close()
        End If
        'fine inserimento storico delle vendite

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' OleDb binds parameters by position, not by name, so the values must be passed in exactly the
    ''' order of the ? placeholders in the SQL text. The "?" name is never used for matching.
    ''' </summary>
    Private Shared Sub AggiungiParametri(ByVal comando As OleDb.OleDbCommand, ByVal ParamArray valori() As Object)
        For Each valore As Object In valori
            comando.Parameters.AddWithValue("?", valore)
        Next
    End Sub


End Class
