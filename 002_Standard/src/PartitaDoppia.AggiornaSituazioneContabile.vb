' Rebuilds the generated double-entry movements in PartitaDoppia from four sources: issued
' invoices (Fatture), fiscal receipts (RicevutaFiscale tables), received invoices (FattureR) and
' flagged sales (StoricoListaVendite with CH='S'). It first deletes every movement that carries a
' source ID, then walks each source in turn. For each document it finds or creates a ContiPD
' counterparty account, then writes one or two movements per line. One side always goes to account
' 1. The other side goes to the counterparty account, only when the document is paid, except for
' sales. All steps share objConnection, which is opened at the start and closed in the Finally
' block.
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class PartitaDoppia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one long sequence on the form's shared connection. It must run start to finish,
    ''' because the opening delete leaves the generated movements empty until the four rebuild
    ''' sections below refill them.
    ''' </summary>
    Private Sub AggiornaSituazionecontabile()
        ' The Finally block closes the connection whatever its state was on entry. A caller that
        ' had the connection open finds it closed afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try

        Dim rwDati As OleDbDataReader
        Dim rwDatiA As OleDbDataReader
        Dim rwDatiB As OleDbDataReader
        Dim rwDatiC As OleDbDataReader
        Dim rwDatiD As OleDbDataReader

        ' Every insert in this method sets IDProvenienza to a source document's ID, so this delete
        ' removes exactly the rows a previous run produced. Rows with IDProvenienza 0 are kept.
        ' Without this step each run would duplicate all movements.
        Dim strSQLD As String = "DELETE FROM PartitaDoppia WHERE IDProvenienza<>0"
        Dim cmdDeleteD As New OleDbCommand(strSQLD, objConnection)
        rwDatiD = cmdDeleteD.ExecuteReader
        rwDatiD.Close()

        Dim cmdCount As OleDbCommand
        Dim rwCount As OleDbDataReader
        Dim nTot As Integer

        ' The count fixes how many times the reader below is advanced. The loop reads rows by
        ' counter rather than until Read returns False, so it relies on the table not changing
        ' between the count and the select.
        Dim strSQL As String = "SELECT count(*) FROM Fatture"
        cmdCount = New OleDbCommand(strSQL, objConnection)
        rwCount = cmdCount.ExecuteReader
        rwCount.Read()
        nTot = rwCount(0)
        rwCount.Close()

        Dim cmdDati As OleDbCommand
        Dim cmdDatiA As OleDbCommand
        Dim cmdDatiB As OleDbCommand
        Dim strDataA As Date
        Dim nCounter As Integer
        Dim nCounter1 As Integer
        Dim nTotArt As Integer
        Dim cmdDatiC As OleDbCommand
        Dim cmdDatiD As OleDbCommand
        Dim cmdDatiE As OleDbCommand
        Dim rwDatiE As OleDbDataReader
        Dim nContoPD As Integer
        Dim strNomeCompleto As String
        Dim strFiltroConto As String

        ' With no invoices the whole section is skipped, so no reader is opened on an empty table.
        If nTot > 0 Then
            strSQL = "SELECT ID,Pagamento,Giorno,Mese,Anno,Numero,Numerazione,Pagata FROM Fatture"
            cmdDati = New OleDbCommand(strSQL, objConnection)
            rwDati = cmdDati.ExecuteReader()
            For nCounter = 0 To nTot - 1
                rwDati.Read()
                ' Builds the date text from day, month and year and parses it under the current
                ' culture. A day-first culture reads the parts in the intended order; a
                ' month-first culture would swap day and month or fail on days above 12.
                strDataA = CDate(rwDati(2) & "/" & rwDati(3) & "/" & rwDati(4))

                ' Only the first ClienteFattura row for the invoice is read. Its values feed both
                ' the account lookup and, when no account matches, the new account.
                strSQL = "SELECT Piva,CF,RagSociale,Cognome,Nome FROM ClienteFattura WHERE Fattura=" & rwDati(0)
                cmdDatiA = New OleDbCommand(strSQL, objConnection)
                rwDatiA = cmdDatiA.ExecuteReader()
                rwDatiA.Read()

                strNomeCompleto = ""
                ' A company name (RagSociale) wins; otherwise surname and first name are joined
                ' with a space. With all three empty the result is a single space.
                If rwDatiA(2).ToString <> "" Then
                    strNomeCompleto = rwDatiA(2).ToString.Replace("'", "''")
                Else
                    strNomeCompleto = rwDatiA(3).ToString.Replace("'", "''") & " " & rwDatiA(4).ToString.Replace("'", "''")
                End If
                ' An account matches on VAT number or on tax code, or, with neither, on the description.
                ' Quotes are doubled so an apostrophe in the value does not end the SQL literal.
                strFiltroConto = "(Piva='" & rwDatiA(0).ToString.Replace("'", "''") & "' AND Piva<>'') OR (CODFISC='" & rwDatiA(1).ToString.Replace("'", "''") & "' AND CODFISC<>'') OR (Piva='" & rwDatiA(0).ToString.Replace("'", "''") & "' AND CODFISC='" & rwDatiA(1).ToString.Replace("'", "''") & "' AND Descrizione='" & strNomeCompleto & "')"
                ' Counting first decides between reusing an account and inserting a new one. When
                ' several accounts match, the ID is taken from whichever row the reader returns
                ' first.
                strSQL = "SELECT count(*) FROM ContiPD WHERE " & strFiltroConto

                cmdDatiB = New OleDbCommand(strSQL, objConnection)
                rwDatiB = cmdDatiB.ExecuteReader()
                rwDatiB.Read()
                nTotArt = rwDatiB(0)
                rwDatiB.Close()
                ' Reset per document so a previous invoice's account can never carry over.
                nContoPD = 0
                If nTotArt > 0 Then
                    strSQL = "SELECT ID FROM ContiPD WHERE " & strFiltroConto
                    cmdDatiD = New OleDbCommand(strSQL, objConnection)
                    rwDatiE = cmdDatiD.ExecuteReader()
                    rwDatiE.Read()
                    nContoPD = rwDatiE(0)
                    rwDatiE.Close()
                Else
                    ' The new account is created as type Cliente with an empty IBAN. Its ID is
                    ' then fetched by re-running the same filter. The filter's third clause
                    ' compares exactly the Piva, CODFISC and description just stored, so the new
                    ' row is found.
                    strSQL = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & strNomeCompleto & "','" & rwDatiA(0).ToString.Replace("'", "''") & "','" & rwDatiA(1).ToString.Replace("'", "''") & "','','Cliente',0,0)"
                    cmdDatiD = New OleDbCommand(strSQL, objConnection)
                    rwDatiE = cmdDatiD.ExecuteScalar()

                    strSQL = "SELECT ID FROM ContiPD WHERE " & strFiltroConto
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiC = cmdDatiC.ExecuteReader()
                    rwDatiC.Read()
                    nContoPD = rwDatiC(0)
                    rwDatiC.Close()
                End If
                ' The customer reader stays open until here because the insert above still reads
                ' Piva and CF from it.
                rwDatiA.Close()

                ' The line count drives the inner loop the same way the outer count drives the
                ' document loop.
                strSQL = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" & rwDati(0)
                cmdDatiC = New OleDbCommand(strSQL, objConnection)
                rwDatiC = cmdDatiC.ExecuteReader()
                rwDatiC.Read()
                nTotArt = rwDatiC(0)
                rwDatiC.Close()
                If nTotArt > 0 Then
                    strSQL = "SELECT Descrizione,Quantità,Prez3,AliquotaIVA FROM ContenutoFattura WHERE Fattura=" & rwDati(0)
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiD = cmdDatiC.ExecuteReader()
                    For nCounter1 = 0 To nTotArt - 1
                        rwDatiD.Read()
                        ' Lines with zero or negative quantity produce no movement at all.
                        If rwDatiD(1) > 0 Then
                            strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                            ' The Avere side always goes to account 1. Imponibile is quantity
                            ' times Prez3 rounded to three decimals, so 3 × 0.3333 gives 0.9999
                            ' and 2 × 10.5 gives 21. The stored VAT rate is multiplied by 100, so
                            ' a rate held as 0.22 is written as 22. The note joins number, year
                            ' and Numerazione.
                            strSQL = strSQL & "(1,'" & rwDatiD(0).ToString.Replace("'", "''") & "','Avere','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiD(1) * rwDatiD(2), 3) & "','" & rwDatiD(3) * 100 & "','" & strDataA & "','Fattura'," & rwDati(0) & ",'Fattura Emessa N°" & rwDati(5).ToString.Replace("'", "''") & "/" & rwDati(4) & " " & rwDati(6).ToString.Replace("'", "''") & "')"

                            cmdDatiE = New OleDbCommand(strSQL, objConnection)
                            rwDatiE = cmdDatiE.ExecuteScalar()
                            ' The comparison is exact text, so only SI counts as paid. Any other
                            ' value, including lowercase si or empty, leaves the invoice with just
                            ' the Avere movement.
                            If rwDati(7).ToString = "SI" Then

                                strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                                ' The Dare side mirrors the Avere row field for field, differing
                                ' only in the customer account taken from the lookup above.
                                strSQL = strSQL & "(" & nContoPD & ",'" & rwDatiD(0).ToString.Replace("'", "''") & "','Dare','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiD(1) * rwDatiD(2), 3) & "','" & rwDatiD(3) * 100 & "','" & strDataA & "','Fattura'," & rwDati(0) & ",'Fattura Emessa N°" & rwDati(5).ToString.Replace("'", "''") & "/" & rwDati(4) & " " & rwDati(6).ToString.Replace("'", "''") & "')"

                                cmdDatiE = New OleDbCommand(strSQL, objConnection)
                                rwDatiE = cmdDatiE.ExecuteScalar()
                            End If
                        End If
                    Next
                    ' The line reader is closed before the next document so each invoice opens its
                    ' own reader.
                    rwDatiD.Close()
                End If
            Next
            rwDati.Close()
        End If

        ' Fiscal receipts follow the same steps as issued invoices, with their own customer and
        ' line tables and source label RicevutaFiscale.
        strSQL = "SELECT count(*) FROM RicevuteFiscali"
        cmdCount = New OleDbCommand(strSQL, objConnection)
        rwCount = cmdCount.ExecuteReader
        rwCount.Read()
        nTot = rwCount(0)
        rwCount.Close()
        If nTot > 0 Then
            ' Numero is selected twice so the column positions match the invoice section, keeping
            ' Pagata at index 7. The receipt note does not use index 6.
            strSQL = "SELECT ID,Pagamento,Giorno,Mese,Anno,Numero,Numero,Pagata FROM RicevuteFiscali"
            cmdDati = New OleDbCommand(strSQL, objConnection)
            rwDati = cmdDati.ExecuteReader()
            For nCounter = 0 To nTot - 1
                rwDati.Read()
                strDataA = CDate(rwDati(2) & "/" & rwDati(3) & "/" & rwDati(4))

                strSQL = "SELECT Piva,CF,RagSociale,Cognome,Nome FROM ClienteRicevutaFiscale WHERE Fattura=" & rwDati(0)
                cmdDatiA = New OleDbCommand(strSQL, objConnection)
                rwDatiA = cmdDatiA.ExecuteReader()
                rwDatiA.Read()

                strNomeCompleto = ""
                If rwDatiA(2).ToString <> "" Then
                    strNomeCompleto = rwDatiA(2).ToString.Replace("'", "''")
                Else
                    strNomeCompleto = rwDatiA(3).ToString.Replace("'", "''") & " " & rwDatiA(4).ToString.Replace("'", "''")
                End If
                ' Same account filter as for issued invoices, built from the receipt's customer
                ' row.
                strFiltroConto = "(Piva='" & rwDatiA(0).ToString.Replace("'", "''") & "' AND Piva<>'') OR (CODFISC='" & rwDatiA(1).ToString.Replace("'", "''") & "' AND CODFISC<>'') OR (Piva='" & rwDatiA(0).ToString.Replace("'", "''") & "' AND CODFISC='" & rwDatiA(1).ToString.Replace("'", "''") & "' AND Descrizione='" & strNomeCompleto & "')"
                strSQL = "SELECT count(*) FROM ContiPD WHERE " & strFiltroConto
                cmdDatiB = New OleDbCommand(strSQL, objConnection)
                rwDatiB = cmdDatiB.ExecuteReader()
                rwDatiB.Read()
                nTotArt = rwDatiB(0)
                rwDatiB.Close()
                nContoPD = 0
                If nTotArt > 0 Then
                    strSQL = "SELECT ID FROM ContiPD WHERE " & strFiltroConto
                    cmdDatiD = New OleDbCommand(strSQL, objConnection)
                    rwDatiE = cmdDatiD.ExecuteReader()
                    rwDatiE.Read()
                    nContoPD = rwDatiE(0)
                    rwDatiE.Close()
                Else
                    strSQL = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & strNomeCompleto & "','" & rwDatiA(0).ToString.Replace("'", "''") & "','" & rwDatiA(1).ToString.Replace("'", "''") & "','','Cliente',0,0)"
                    cmdDatiD = New OleDbCommand(strSQL, objConnection)
                    rwDatiE = cmdDatiD.ExecuteScalar()

                    strSQL = "SELECT ID FROM ContiPD WHERE " & strFiltroConto
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiC = cmdDatiC.ExecuteReader()
                    rwDatiC.Read()
                    nContoPD = rwDatiC(0)
                    rwDatiC.Close()
                End If
                rwDatiA.Close()

                strSQL = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & rwDati(0)
                cmdDatiC = New OleDbCommand(strSQL, objConnection)
                rwDatiC = cmdDatiC.ExecuteReader()
                rwDatiC.Read()
                nTotArt = rwDatiC(0)
                rwDatiC.Close()
                If nTotArt > 0 Then
                    strSQL = "SELECT Descrizione,Quantità,prez3,AliquotaIVA FROM ContenutoRicevutaFiscale WHERE Fattura=" & rwDati(0)
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiD = cmdDatiC.ExecuteReader()
                    For nCounter1 = 0 To nTotArt - 1
                        rwDatiD.Read()
                        If rwDatiD(1) > 0 Then
                            strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                            ' Receipt lines read price from prez3 and write a note with number and
                            ' year only, without Numerazione.
                            strSQL = strSQL & "(1,'" & rwDatiD(0).ToString.Replace("'", "''") & "','Avere','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiD(1) * rwDatiD(2), 3) & "','" & rwDatiD(3) * 100 & "','" & strDataA & "','RicevutaFiscale'," & rwDati(0) & ",'Ricevuta Fiscale Emessa N°" & rwDati(5).ToString.Replace("'", "''") & "/" & rwDati(4) & "')"

                            cmdDatiE = New OleDbCommand(strSQL, objConnection)
                            rwDatiE = cmdDatiE.ExecuteScalar()
                            If rwDati(7).ToString = "SI" Then

                                strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                                strSQL = strSQL & "(" & nContoPD & ",'" & rwDatiD(0).ToString.Replace("'", "''") & "','Dare','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiD(1) * rwDatiD(2), 3) & "','" & rwDatiD(3) * 100 & "','" & strDataA & "','RicevutaFiscale'," & rwDati(0) & ",'Ricevuta Fiscale Emessa N°" & rwDati(5).ToString.Replace("'", "''") & "/" & rwDati(4) & "')"

                                cmdDatiE = New OleDbCommand(strSQL, objConnection)
                                rwDatiE = cmdDatiE.ExecuteScalar()
                            End If
                        End If
                    Next
                    rwDatiD.Close()
                End If
            Next
            rwDati.Close()
        End If

        ' Received invoices are supplier documents, so the two sides are reversed compared with
        ' issued invoices.
        strSQL = "SELECT count(*) FROM FattureR"
        cmdCount = New OleDbCommand(strSQL, objConnection)
        rwCount = cmdCount.ExecuteReader
        rwCount.Read()
        nTot = rwCount(0)
        rwCount.Close()

        If nTot > 0 Then
            strSQL = "SELECT ID,Pagamento,Giorno,Mese,Anno,Numero,Numerazione,Pagata FROM FattureR"
            cmdDati = New OleDbCommand(strSQL, objConnection)
            rwDati = cmdDati.ExecuteReader()
            For nCounter = 0 To nTot - 1
                rwDati.Read()
                strDataA = CDate(rwDati(2) & "/" & rwDati(3) & "/" & rwDati(4))

                ' IntestazioneFatturaR has a single name column, so Nome is selected three times.
                ' This keeps indexes 2 to 4 aligned with the customer queries and lets the same
                ' name-building code run unchanged.
                strSQL = "SELECT Piva,CF,Nome,Nome,Nome FROM IntestazioneFatturaR WHERE Fattura=" & rwDati(0)
                cmdDatiA = New OleDbCommand(strSQL, objConnection)
                rwDatiA = cmdDatiA.ExecuteReader()
                rwDatiA.Read()

                strNomeCompleto = ""
                If rwDatiA(2).ToString <> "" Then
                    strNomeCompleto = rwDatiA(2).ToString.Replace("'", "''")
                Else
                    strNomeCompleto = rwDatiA(3).ToString.Replace("'", "''") & " " & rwDatiA(4).ToString.Replace("'", "''")
                End If
                strFiltroConto = "(Piva='" & rwDatiA(0).ToString.Replace("'", "''") & "' AND Piva<>'') OR (CODFISC='" & rwDatiA(1).ToString.Replace("'", "''") & "' AND CODFISC<>'') OR (Piva='" & rwDatiA(0).ToString.Replace("'", "''") & "' AND CODFISC='" & rwDatiA(1).ToString.Replace("'", "''") & "' AND Descrizione='" & strNomeCompleto & "')"
                strSQL = "SELECT count(*) FROM ContiPD WHERE " & strFiltroConto

                cmdDatiB = New OleDbCommand(strSQL, objConnection)
                rwDatiB = cmdDatiB.ExecuteReader()
                rwDatiB.Read()
                nTotArt = rwDatiB(0)
                rwDatiB.Close()
                nContoPD = 0
                If nTotArt > 0 Then
                    strSQL = "SELECT ID FROM ContiPD WHERE " & strFiltroConto
                    cmdDatiD = New OleDbCommand(strSQL, objConnection)
                    rwDatiE = cmdDatiD.ExecuteReader()
                    rwDatiE.Read()
                    nContoPD = rwDatiE(0)
                    rwDatiE.Close()
                Else


                    ' The supplier account is still created with type Cliente, the same literal
                    ' used in the other sections.
                    strSQL = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & strNomeCompleto & "','" & rwDatiA(0).ToString.Replace("'", "''") & "','" & rwDatiA(1).ToString.Replace("'", "''") & "','','Cliente',0,0)"
                    cmdDatiD = New OleDbCommand(strSQL, objConnection)
                    rwDatiE = cmdDatiD.ExecuteScalar()

                    strSQL = "SELECT ID FROM ContiPD WHERE " & strFiltroConto
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiC = cmdDatiC.ExecuteReader()
                    rwDatiC.Read()
                    nContoPD = rwDatiC(0)
                    rwDatiC.Close()

                End If
                rwDatiA.Close()

                strSQL = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=" & rwDati(0)
                cmdDatiC = New OleDbCommand(strSQL, objConnection)
                rwDatiC = cmdDatiC.ExecuteReader()
                rwDatiC.Read()
                nTotArt = rwDatiC(0)
                rwDatiC.Close()
                If nTotArt > 0 Then
                    ' Received lines take the price from PrezzoUni instead of Prez3.
                    strSQL = "SELECT Descrizione,Quantità,PrezzoUni,AliquotaIVA FROM ContenutoFatturaR WHERE Fattura=" & rwDati(0)
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiD = cmdDatiC.ExecuteReader()
                    For nCounter1 = 0 To nTotArt - 1
                        rwDatiD.Read()
                        If rwDatiD(1) > 0 Then
                            strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                            ' Here the counterparty account is credited (Avere) for every line
                            ' with positive quantity.
                            strSQL = strSQL & "(" & nContoPD & ",'" & rwDatiD(0).ToString.Replace("'", "''") & "','Avere','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiD(1) * rwDatiD(2), 3) & "','" & rwDatiD(3) * 100 & "','" & strDataA & "','FatturaR'," & rwDati(0) & ",'Fattura Ricevuta N°" & rwDati(5).ToString.Replace("'", "''") & "/" & rwDati(4) & " " & rwDati(6).ToString.Replace("'", "''") & "')"

                            cmdDatiE = New OleDbCommand(strSQL, objConnection)
                            rwDatiE = cmdDatiE.ExecuteScalar()
                            ' Only a paid received invoice gets the Dare movement on account 1. An
                            ' unpaid one leaves only the supplier-side credit.
                            If rwDati(7).ToString = "SI" Then

                                strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                                strSQL = strSQL & "(1,'" & rwDatiD(0).ToString.Replace("'", "''") & "','Dare','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiD(1) * rwDatiD(2), 3) & "','" & rwDatiD(3) * 100 & "','" & strDataA & "','FatturaR'," & rwDati(0) & ",'Fattura Ricevuta N°" & rwDati(5).ToString.Replace("'", "''") & "/" & rwDati(4) & " " & rwDati(6).ToString.Replace("'", "''") & "')"

                                cmdDatiE = New OleDbCommand(strSQL, objConnection)
                                rwDatiE = cmdDatiE.ExecuteScalar()
                            End If
                        End If
                    Next
                    rwDatiD.Close()
                End If
            Next
            rwDati.Close()
        End If


        ' Only sales rows flagged CH='S' are considered. The same flag bounds the count, the outer
        ' select and the per-row select below.
        strSQL = "SELECT count(*) FROM StoricoListaVendite WHERE CH='S'"
        cmdCount = New OleDbCommand(strSQL, objConnection)
        rwCount = cmdCount.ExecuteReader
        rwCount.Read()
        nTot = rwCount(0)
        rwCount.Close()

        Dim rwDatiF As OleDbDataReader
        Dim stravv1 As String
        Dim stravv2 As String
        If nTot > 0 Then
            Dim rwDatiG As OleDbDataReader
            Dim cmdDatiF As OleDbCommand
            Dim cmdDatiG As OleDbCommand
            Dim cmdDatiH As OleDbCommand
            Dim rwDatiH As OleDbDataReader
            Dim rwDatiI As OleDbDataReader

            strSQL = "SELECT ID,ModPag,DataLista,IDLista,Qta,NumScontrino FROM StoricoListaVendite WHERE CH='S'"
            cmdDati = New OleDbCommand(strSQL, objConnection)
            rwDati = cmdDati.ExecuteReader

            For nCounter = 0 To nTot - 1

                rwDati.Read()
                ' Looks up NumScontrino in Table01 against CampoA8, counting only rows whose
                ' CampoA7 is non-empty.
                strSQL = "SELECT Count(*) FROM Table01 WHERE CampoA8='" & rwDati(5).ToString.Replace("'", "''") & "' And CampoA7<>''"
                cmdDatiG = New OleDbCommand(strSQL, objConnection)
                rwDatiH = cmdDatiG.ExecuteReader

                rwDatiH.Read()
                If rwDatiH(0) > 0 Then
                    stravv1 = "SI"
                Else
                    stravv1 = ""
                End If

                rwDatiH.Close()
                ' A second lookup of the same value against CampoA2, counting only rows whose
                ' CampoA1 is non-empty.
                strSQL = "SELECT Count(*) FROM Table01 WHERE CampoA2='" & rwDati(5).ToString.Replace("'", "''") & "' And CampoA1<>''"

                cmdDatiF = New OleDbCommand(strSQL, objConnection)
                rwDatiG = cmdDatiF.ExecuteReader

                rwDatiG.Read()
                If rwDatiG(0) > 0 Then
                    stravv2 = "SI"
                Else
                    stravv2 = ""
                End If

                rwDatiG.Close()
                ' The empty Then branch skips the sale when either lookup found a row. Movements
                ' are written only when both counts are zero.
                If stravv1 = "SI" Or stravv2 = "SI" Then
                Else
                    Dim dtDataRegistrazione As Date
                    ' DataLista is assigned straight to a Date, so unlike the document sections no
                    ' day/month/year text is parsed.
                    dtDataRegistrazione = rwDati(2)

                    ' Every sale is posted to the account whose description equals the current
                    ' ComboBox3 text, not to a per-customer account. nTot is reused here, but a VB
                    ' For loop evaluates its upper bound once, so the number of outer iterations
                    ' is unchanged.
                    strSQL = "SELECT count(*) FROM ContiPD WHERE (Descrizione='" & ComboBox3.Text.Replace("'", "''") & "')"
                    cmdDatiC = New OleDbCommand(strSQL, objConnection)
                    rwDatiC = cmdDatiC.ExecuteReader()
                    rwDatiC.Read()
                    nTot = rwDatiC(0)
                    rwDatiC.Close()
                    Dim nContoPD2 As Integer = 0
                    If nTot > 0 Then
                        strSQL = "SELECT ID FROM ContiPD WHERE (Descrizione='" & ComboBox3.Text.Replace("'", "''") & "')"
                        cmdDatiD = New OleDbCommand(strSQL, objConnection)
                        rwDatiE = cmdDatiD.ExecuteReader()
                        rwDatiE.Read()
                        nContoPD2 = rwDatiE(0)
                        rwDatiE.Close()
                    Else
                        Dim strNomeCompleto1 As String
                        strNomeCompleto1 = ComboBox3.Text.Replace("'", "''")
                        ' The account is created with only a description, so it can later be found
                        ' only by the description filter used here.
                        strSQL = "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('" & strNomeCompleto1 & "','','','','Cliente',0,0)"
                        cmdDatiD = New OleDbCommand(strSQL, objConnection)
                        rwDatiE = cmdDatiD.ExecuteScalar()

                        strSQL = "SELECT ID FROM ContiPD WHERE (Descrizione='" & ComboBox3.Text.Replace("'", "''") & "')"
                        cmdDatiH = New OleDbCommand(strSQL, objConnection)
                        rwDatiI = cmdDatiH.ExecuteReader()
                        rwDatiI.Read()
                        nContoPD2 = rwDatiI(0)
                        rwDatiI.Close()
                    End If
                    ' Filters on the ID just read, so the inner loop covers the
                    ' StoricoListaVendite rows carrying that ID and re-reads their price and VAT.
                    strSQL = "SELECT count(*) FROM StoricoListaVendite WHERE CH='S' AND ID=" & rwDati(0)
                    cmdDatiE = New OleDbCommand(strSQL, objConnection)
                    rwDatiF = cmdDatiE.ExecuteReader()
                    rwDatiF.Read()
                    nTotArt = rwDatiF(0)
                    rwDatiF.Close()
                    If nTotArt > 0 Then
                        strSQL = "SELECT ID,ModPag,DataLista,IDLista,Qta,PrezzoUnitario,IVA FROM StoricoListaVendite WHERE CH='S' AND ID=" & rwDati(0)
                        cmdDatiF = New OleDbCommand(strSQL, objConnection)
                        rwDatiG = cmdDatiF.ExecuteReader()
                        For nCounter1 = 0 To nTotArt - 1
                            rwDatiG.Read()
                            ' Sales with zero or negative Qta are skipped. Unlike the document
                            ' sections, there is no paid check, so both sides are always written.
                            If rwDatiG(4) > 0 Then
                                'qui va scritto il movimento con i dati degli articoli della lista di vendita
                                strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                                ' The Descrizione column receives the sale row's ID and the note
                                ' uses IDLista. The IVA value is copied as stored, without the
                                ' ×100 scaling applied to invoice rates. Imponibile is Qta times
                                ' PrezzoUnitario rounded to three decimals.
                                strSQL = strSQL & "(1,'" & rwDatiG(0).ToString.Replace("'", "''") & "','Avere','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiG(4) * rwDatiG(5), 3) & "','" & rwDatiG(6).ToString.Replace("'", "''") & "','" & dtDataRegistrazione & "','Scontrini'," & rwDati(0) & ",'Scontrino N°" & rwDatiG(3).ToString.Replace("'", "''") & "')"

                                cmdDatiH = New OleDbCommand(strSQL, objConnection)
                                rwDatiI = cmdDatiH.ExecuteScalar()

                                strSQL = "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES "
                                ' The Dare side goes to the account chosen from ComboBox3, with
                                ' the same amount, date and note as the Avere row.
                                strSQL = strSQL & "(" & nContoPD2 & ",'" & rwDatiG(0).ToString.Replace("'", "''") & "','Dare','" & rwDati(1).ToString.Replace("'", "''") & "','" & Math.Round(rwDatiG(4) * rwDatiG(5), 3) & "','" & rwDatiG(6).ToString.Replace("'", "''") & "','" & dtDataRegistrazione & "','Scontrini'," & rwDati(0) & ",'Scontrino N°" & rwDatiG(3).ToString.Replace("'", "''") & "')"

                                cmdDatiH = New OleDbCommand(strSQL, objConnection)
                                rwDatiI = cmdDatiH.ExecuteScalar()
                            End If
                        Next
                        rwDatiG.Close()
                    End If
                End If
            Next
            ' Closed only after all sales are processed, since the outer reader supplies ModPag
            ' and ID to every inner insert.
            rwDati.Close()
        End If


        Finally
            ' The close is reached whether or not an earlier step has thrown.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

    End Sub

End Class
