' Imports several text, delimited and spreadsheet exports of receipts and invoices, and turns each
' complete record into one database entry. Every text parser works line by line as a small state
' machine. A marker line switches reading on, later lines fill the tax code, document number,
' device, total and date, and once all are filled the record goes to InserisciScontrinodaFile and
' the state is cleared. The parsers share the form's objConnection, ProgressBar1, Timer3 and the
' Contatore counters, and each ends the same way: it closes the connection, shows a summary,
' zeroes the counters and stops Timer3. The semicolon import writes directly to NettunaJetTemp,
' and Sistemato01 is a standalone text helper.
Imports System.Math
Imports System.Threading
Imports System.Windows.Forms.Application
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by CaricaFileDaDitronMI320EJ once its receipt pass is done, and set back to 0 in
    ''' that method's outer Finally, so it is 1 only while the optional invoice pass can run.
    ''' </summary>
    Dim ImpFattura As Integer
    ''' <summary>
    ''' Copies each qualifying semicolon-separated line of the file into NettunaJetTemp through an
    ''' OleDb command on objConnection, one INSERT per line, and does not go through
    ''' InserisciScontrinodaFile or update any counter.
    ''' </summary>
    Private Sub TravasaInDatabaseNettunaJet(ByVal percorsofile As String)
        Dim Dispositivo As String = ""
        Dim Prezzo As String = ""
        Dim CodiceFiscale As String
        Dim Data As Date
        Dim NumScontrino As Integer
        Dim NumeroRiga As Integer
        Dim Ora As Date
        Dim fFileNr1 As Integer
        CodiceFiscale = ""
        NumScontrino = 0
        NumeroRiga = 0
        ' The file is opened before the Try, so if it cannot be opened the exception is raised
        ' before the connection is opened.
        fFileNr1 = FreeFile()
        FileOpen(fFileNr1, percorsofile, OpenMode.Input)
        Try

        ' The connection is opened only if it is closed, and the Finally closes it again, so the
        ' method leaves it closed whether or not an error occurs.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        While Not EOF(fFileNr1)

            Dim review As String = LineInput(fFileNr1).ToString


            Dim stringToSplit As String = review
            Dim strUsername() As String = stringToSplit.Split(CChar(";"))
            ' More than six fields guarantees that indices 0 to 6 exist; shorter lines, such as
            ' blank lines, are skipped without error.
            If strUsername.GetLength(0) > 6 Then
                ' Fields 0, 1 and 6 must all be numeric, which drops header lines and anything
                ' else that does not carry a device, price and receipt number.
                If IsNumeric(strUsername(1)) = True And IsNumeric(strUsername(0)) = True And IsNumeric(strUsername(6)) = True Then
                    ' Keeps only the last three characters of field 0; for example "100123" gives
                    ' "123". A field 0 shorter than three characters throws and ends the import,
                    ' with the Finally still closing the file and connection.
                    Dispositivo = strUsername(0).ToString.Substring(strUsername(0).Length - 3, 3) 'colore'
                    Prezzo = strUsername(1)
                    CodiceFiscale = strUsername(3)
                    ' Fields 4 and 5 are converted from text to Date implicitly; text that is not
                    ' a valid date throws and stops the loop at that line.
                    Data = strUsername(4)
                    Ora = strUsername(5)
                    NumScontrino = CInt(strUsername(6))

                    ' OleDb matches "?" placeholders by position, not by name, so the order of the
                    ' Parameters calls below must stay the same as the column list.
                    Dim stringSQL As Object = "INSERT INTO NettunaJetTemp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES (?,?,?,?,?,?)"
                    Dim objCmd As New OleDb.OleDbCommand(stringSQL, objConnection)
                    objCmd.Parameters.AddWithValue("@Dispositivo", Dispositivo)
                    objCmd.Parameters.AddWithValue("@Prezzo", Prezzo)
                    objCmd.Parameters.AddWithValue("@CodiceFiscale", CodiceFiscale)
                    ' Data.Date drops any time part, while Ora is stored with its full value, so
                    ' the day and the time are kept in separate columns.
                    objCmd.Parameters.Add("@Data", OleDb.OleDbType.Date).Value = Data.Date
                    objCmd.Parameters.Add("@Ora", OleDb.OleDbType.Date).Value = Ora
                    objCmd.Parameters.AddWithValue("@NumeroScontrino", NumScontrino)
                    Dim reader As OleDb.OleDbDataAdapter = objCmd.ExecuteScalar()
                End If
            End If

        End While

        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(fFileNr1)
        End Try
    End Sub

    ''' <summary>
    ''' Parses a text journal in which a "C.F." line arms reading, and then collects a document
    ''' number and date from an "NR." line, a tax code from a "C.F." line, a device from a "***"
    ''' line and a total from a "TOTALE lmn" line. A record whose fields cannot be extracted is
    ''' abandoned and counted as corrupted.
    ''' </summary>
    Private Sub CaricaFileDaMCTOverGlobe(ByVal file1 As String)
        Dim NumeroRiga As Integer = 0
        Dim NumeroScontriniCorrotti As Integer = 0
        Dim Data As Date
        Dim LettoreScontrini As String
        ' "NO" while waiting for a "C.F." line and "SI" while a record is being collected; every
        ' abandon and every insert sets it back to "NO".
        Dim InizioLettura As String = "NO"
        Dim Codice As String = ""
        Dim NumDoc As String = ""
        Data = Date.Today
        LettoreScontrini = ""
        Dim NumeroTransazione As String = ""

        Dim objReader As New System.IO.StreamReader(file1)
        Dim riga As String
        riga = ""
        Do

            riga = objReader.ReadLine()

            If riga Is Nothing Then
            Else
                NumeroRiga = NumeroRiga + 1

                If InizioLettura = "SI" Then

                    ' The transaction total is the line with the label, spaces and hyphens
                    ' removed; for example "TOTALE lmn   25" gives "25". A non-numeric result
                    ' abandons the record.
                    If riga.Contains("TOTALE lmn") Then
                        Try
                            NumeroTransazione = riga.Replace("TOTALE lmn", "").Replace(" ", "").Replace("-", "")

                            If IsNumeric(NumeroTransazione) = False Then
                                Codice = ""
                                NumDoc = ""
                                LettoreScontrini = ""
                                NumeroTransazione = ""
                                NumeroScontriniCorrotti = NumeroScontriniCorrotti + 1
                                InizioLettura = "NO"
                                ' DataLetta is not declared in this method, so this is the class
                                ' member. It is set to 1 once a date has been parsed, and every
                                ' abandon sets it back to 0.
                                DataLetta = 0
                            End If
                        Catch ex As Exception
                            Codice = ""
                            NumDoc = ""
                            LettoreScontrini = ""
                            NumeroTransazione = ""
                            NumeroScontriniCorrotti = NumeroScontriniCorrotti + 1
                            InizioLettura = "NO"
                            DataLetta = 0

                        End Try

                    End If


                    ' An "NR." line supplies the document number from characters 3 to 6 and the
                    ' date from characters 17 to 24. A line too short for either Substring throws,
                    ' and that failure abandons the record.
                    If riga.Contains(":") And riga.Contains("NR.") Then

                        Try
                            NumDoc = riga.Substring(3, 4)
                        Catch ex As Exception
                            Codice = ""
                            NumDoc = ""
                            LettoreScontrini = ""
                            NumeroTransazione = ""
                            NumeroScontriniCorrotti = NumeroScontriniCorrotti + 1
                            InizioLettura = "NO"
                            DataLetta = 0
                        End Try

                        Try
                            Data = CDate(riga.Substring(17, 8))
                            DataLetta = 1

                        Catch ex As Exception
                            Codice = ""
                            NumDoc = ""
                            LettoreScontrini = ""
                            NumeroTransazione = ""
                            NumeroScontriniCorrotti = NumeroScontriniCorrotti + 1
                            InizioLettura = "NO"
                            DataLetta = 0

                        End Try

                    End If

                    ' A "C.F." line also clears the document number, device and total. Within a
                    ' record it must therefore come before the "NR.", "***" and "TOTALE lmn"
                    ' lines, or their values are lost.
                    If riga.Contains("C.F.") Then
                        Try
                            Codice = riga.Substring(5, 16)
                            NumDoc = ""
                            LettoreScontrini = ""
                            NumeroTransazione = ""
                        Catch ex As Exception
                            Codice = ""
                            NumDoc = ""
                            LettoreScontrini = ""
                            NumeroTransazione = ""
                            NumeroScontriniCorrotti = NumeroScontriniCorrotti + 1
                            InizioLettura = "NO"
                            DataLetta = 0
                        End Try

                    End If
                    ' Removes all asterisks and spaces and keeps the last three characters; for
                    ' example "*** AB1234 ***" becomes "AB1234" and then "234".
                    If riga.Contains("***") Then
                        Try
                            LettoreScontrini = riga.Replace("*", "").Replace(" ", "")
                            LettoreScontrini = LettoreScontrini.Substring(LettoreScontrini.Length - 3, 3) 'colore'
                        Catch ex As Exception
                            Codice = ""
                            NumDoc = ""
                            LettoreScontrini = ""
                            NumeroTransazione = ""
                            NumeroScontriniCorrotti = NumeroScontriniCorrotti + 1
                            InizioLettura = "NO"
                            DataLetta = 0
                        End Try

                    End If
                    ' The record is sent only when all five values are present. Reading then
                    ' switches off, so the next "C.F." line only re-arms and does not supply a
                    ' code.
                    If NumDoc <> "" And Codice <> "" And LettoreScontrini <> "" And NumeroTransazione <> "" And DataLetta <> 0 Then
                        InserisciScontrinodaFile(Codice, NumDoc, LettoreScontrini, NumeroTransazione, Data)
                        Codice = ""
                        NumDoc = ""
                        LettoreScontrini = ""
                        NumeroTransazione = ""
                        InizioLettura = "NO"
                        DataLetta = 0
                    End If
                Else
                    ' The "C.F." line that switches reading on is not parsed itself; the code is
                    ' taken from the next "C.F." line met while reading is on.
                    If riga.Contains("C.F.") Then
                        InizioLettura = "SI"
                    End If
                End If

            End If
        Loop Until riga Is Nothing

        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' ContatoreCassaTotale is set to the bar's maximum while the summary is shown, and is then
        ' zeroed with the other counters so the next import starts from zero.
        ContatoreCassaTotale = ProgressBar1.Maximum

        Dim NumScontrCorrotti As String = ""
        If NumeroScontriniCorrotti > 0 Then
            NumScontrCorrotti = vbCrLf & vbCrLf & "Scontrini Corrotti nel file " & NumeroScontriniCorrotti
        End If

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da RCH : " & ContatoreStoricoTempCassa & NumScontrCorrotti, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Reads the journal file up to three times. A pre-scan takes the device from the first " DT "
    ''' line, a receipt pass follows, and then, if the user agrees, an invoice pass. If there is no
    ''' " DT " line the device stays empty and the receipt pass inserts nothing.
    ''' </summary>
    Private Sub CaricaFileDaDitronMI320EJ(ByVal file1 As String)
        Dim NumeroRiga As Integer = 0
        Dim Data As Date
        Dim LettoreScontrini As String
        Dim NUMDOC As String
        Dim Codice As String


        ' This local variable shadows the class member of the same name and holds "NO" or "SI"
        ' rather than a number.
        Dim DataLetta As String = "NO"
        Codice = ""
        NUMDOC = ""
        Data = Date.Today

        LettoreScontrini = ""
        Dim riga As String
        Dim NumeroTransazione As String = ""
        Dim objReader As New System.IO.StreamReader(file1)
        riga = ""
        Dim riga2 As String
        Dim objReader2 As New System.IO.StreamReader(file1)
        riga2 = ""
        Try

        Do
            riga2 = objReader2.ReadLine()
            If riga2 Is Nothing Then
            Else
                ' The device is the " DT " line with "DT" and all spaces removed, keeping the last
                ' three characters; for example "  DT  00456" gives "00456" and then "456". Exit
                ' Do stops at the first match.
                If riga2.Contains(" DT ") Then
                    LettoreScontrini = riga2.Replace("DT", "").Replace(" ", "")
                    LettoreScontrini = LettoreScontrini.Substring(LettoreScontrini.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until riga2 Is Nothing

        objReader2.Close()

        Do
            riga = objReader.ReadLine()


            If riga Is Nothing Then
            Else
                NumeroRiga = NumeroRiga + 1

                If DataLetta = "SI" Then
                    ' Within a record, an "EURO" line starts a new one. The reset checks run
                    ' before the data checks, so a line that matches both keeps its data.
                    If riga.Contains("EURO") Then
                        DataLetta = "SI"
                        Codice = ""
                        NUMDOC = ""
                        NumeroTransazione = ""
                    End If


                    ' Remove(7,1) drops the character at index 7, which is the one right after
                    ' "TOTALE " when the line starts with it; for example "TOTALE X  12,50" gives
                    ' "12,50". This also clears the code and document number, so those lines must
                    ' come after the total line.
                    If riga.Contains("TOTALE ") And riga.Contains("CASSA") = False Then
                        NumeroTransazione = riga.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                        Codice = ""
                        NUMDOC = ""
                    End If

                    ' A document line gives the number from characters 20 to 23, with spaces
                    ' removed and kept only if numeric, and the date from its first ten
                    ' characters. A date that cannot be parsed is not caught here and leaves the
                    ' method through the outer Finally, so the summary is skipped.
                    If riga.Contains(":") And riga.Contains("-") And riga.Contains("SF.") And riga.Contains("DATA") = False And riga.Contains("SIGILLO") = False Then
                        NUMDOC = riga.Substring(20, 4).Replace(" ", "")

                        If IsNumeric(NUMDOC) = False Then
                            NUMDOC = ""
                        End If

                        Data = CDate(riga.Substring(0, 10))
                    End If

                    If riga.Contains("*** ") Then
                        ' The tax code is read from the 16 characters starting at index 4; any
                        ' space inside that window means the line does not carry a full code, so
                        ' it is discarded.
                        Codice = riga.Substring(4, 16)
                        If Codice.Contains(" ") Then
                            Codice = ""
                        End If

                    End If

                    If NUMDOC <> "" And Codice <> "" And LettoreScontrini <> "" And NumeroTransazione <> "" Then

                        InserisciScontrinodaFile(Codice, NUMDOC, LettoreScontrini, NumeroTransazione, Data)
                        Codice = ""
                        NUMDOC = ""
                        NumeroTransazione = ""
                        DataLetta = "NO"
                    End If

                Else
                    If riga.Contains("EURO") Then
                        DataLetta = "SI"

                    End If

                End If
            End If
        Loop Until riga Is Nothing

        objReader.Close()

        ImpFattura = 1
        Codice = ""
        NUMDOC = ""
        NumeroTransazione = ""
        DataLetta = "NO"

        ' Both answers reach the outer Finally. Only Yes re-reads the file looking for invoice
        ' blocks.
        If MsgBox("Importare anche eventuali Fatture?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ContatoreCassaTotale = 0
            Dim reader3 As New System.IO.StreamReader(file1)
            Dim riga3 As String
            riga3 = ""
            Try

            Do
                riga3 = reader3.ReadLine()


                If riga3 Is Nothing Then
                Else
                    NumeroRiga = NumeroRiga + 1
                    ' Every invoice is recorded with device "1", whatever the pre-scan found.
                    LettoreScontrini = "1"

                    If DataLetta = "SI" Then
                        ' An invoice header line takes its document number from characters 20 to
                        ' 23. Inside an open block it also clears the code and total, so it starts
                        ' a new invoice.
                        If riga3.Contains("~F~A~T~T~U~R~A") Then
                            DataLetta = "SI"
                            Codice = ""
                            NUMDOC = riga3.Substring(20, 4).Replace(" ", "")
                            NumeroTransazione = ""
                        End If


                        If riga3.Contains("TOT.FATTURA") Then
                            ' "TOT.FATTURA" is eleven characters long. Remove(13,1) drops the
                            ' character at index 13 before the label and the spaces are stripped.
                            NumeroTransazione = riga3.Remove(13, 1).Replace("TOT.FATTURA", "").Replace(" ", "")
                        End If

                        ' AndAlso evaluates Chars(0) only on a line already known to contain ":",
                        ' so it is never applied to an empty line. A leading space excludes
                        ' indented lines.
                        If riga3.Contains(":") AndAlso riga3.Contains("-") AndAlso riga3.Contains("DATA") = False AndAlso riga3.Contains("SIGILLO") = False AndAlso riga3.Chars(0) <> " " Then
                            Data = CDate(riga3.Substring(0, 10))
                        End If

                        ' The invoice code is whatever follows " C.F.:" with spaces removed, and
                        ' it is kept only if it is exactly 16 characters long.
                        If riga3.Contains(" C.F.:") Then
                            Codice = riga3.Replace(" C.F.:", "").Replace(" ", "")
                            If Codice.Length <> 16 Then
                                Codice = ""
                            End If
                        End If

                        If NUMDOC <> "" And Codice <> "" And LettoreScontrini <> "" And NumeroTransazione <> "" Then
                            InserisciScontrinodaFile(Codice, NUMDOC, LettoreScontrini, NumeroTransazione, Data)
                            Codice = ""
                            NUMDOC = ""
                            NumeroTransazione = ""
                            DataLetta = "NO"

                        End If

                    Else
                        If riga3.Contains("~F~A~T~T~U~R~A") Then
                            DataLetta = "SI"
                            NUMDOC = riga3.Substring(20, 4).Replace(" ", "")

                        End If
                    End If
                End If
            Loop Until riga3 Is Nothing

            Finally
                reader3.Close()
            End Try
        End If
        Finally
            ' Closes every reader even on failure and clears ImpFattura, so the flag never stays
            ' at 1 after this method ends.
            objReader.Close()
            objReader2.Close()
            ImpFattura = 0
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Documenti Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Documenti Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Documenti Già Inseriti da MI320EJ : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Adds a CRLF after each listed opening or closing tag by plain text replacement; for example
    ''' "&lt;idSpesa&gt;&lt;pIva&gt;1&lt;/pIva&gt;" becomes "&lt;idSpesa&gt;", CRLF,
    ''' "&lt;pIva&gt;1&lt;/pIva&gt;", CRLF. Tags written with attributes or in different case are
    ''' not matched.
    ''' </summary>
    Private Function Sistemato01(ByVal Testo As String) As String
        Testo = Testo.Replace("</pIva>", "</pIva>" + vbCrLf)
        Testo = Testo.Replace("</dataEmissione>", "</dataEmissione>" + vbCrLf)
        Testo = Testo.Replace("<numDocumentoFiscale>", "<numDocumentoFiscale>" + vbCrLf)
        Testo = Testo.Replace("</dispositivo>", "</dispositivo>" + vbCrLf)
        Testo = Testo.Replace("</numDocumento>", "</numDocumento>" + vbCrLf)
        Testo = Testo.Replace("</idSpesa>", "</idSpesa>" + vbCrLf)
        Testo = Testo.Replace("<idSpesa>", "<idSpesa>" + vbCrLf)
        Testo = Testo.Replace("</dataPagamento>", "</dataPagamento>" + vbCrLf)
        Testo = Testo.Replace("</flagPagamentoAnticipato>", "</flagPagamentoAnticipato>" + vbCrLf)
        Testo = Testo.Replace("</flagOperazione>", "</flagOperazione>" + vbCrLf)
        Testo = Testo.Replace("</cfCittadino>", "</cfCittadino>" + vbCrLf)
        Testo = Testo.Replace("<voceSpesa>", "<voceSpesa>" + vbCrLf)
        Testo = Testo.Replace("</tipoSpesa>", "</tipoSpesa>" + vbCrLf)
        Testo = Testo.Replace("</importo>", "</importo>" + vbCrLf)
        Testo = Testo.Replace("<documentoSpesa>", "<documentoSpesa>" + vbCrLf)
        Testo = Testo.Replace("</documentoSpesa>", "</documentoSpesa>" + vbCrLf)
        Return Testo

    End Function
    ''' <summary>
    ''' Imports invoice rows from the first worksheet of an Excel workbook opened through COM
    ''' automation. Each row that passes the checks is sent to InserisciScontrinodaFile with device
    ''' "1".
    ''' </summary>
    Private Sub CaricaFilePazzaglia(ByVal percorsofile As String)

        Dim NumeroRiga As Integer = 0
        Dim TotaleDocumento As String
        Dim Data As Date
        Dim LettoreScontrini As String
        Dim NUMDOC As String
        Dim Codice As String


        Dim DataLetta As String = "NO"
        Codice = ""
        TotaleDocumento = ""
        Data = Date.Today
        NUMDOC = ""

        LettoreScontrini = "1"

        Dim NumeroTransazione As String = ""
        Dim lancio As Boolean
        lancio = False

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Late-bound COM calls need Excel installed. The Finally closes the workbook and quits
        ' Excel so no instance is left running.
        Dim objExcel As Object = CreateObject("Excel.Application")
        Dim objWb As Object = objExcel.Workbooks.Open(percorsofile)
        Try
        Dim objWs As Object = objWb.Worksheets(1)
        objWs.activate()
        Dim FineFoglio As Integer

        FineFoglio = 1
        ' The row count stops at the first empty cell in column A; for example, if A1 to A3 are
        ' filled and A4 is empty, FineFoglio ends at 4 and rows 1 to 3 are read.
        Do While objWs.Cells(FineFoglio, 1).Value Is Nothing = False
            FineFoglio = FineFoglio + 1

        Loop

        For RowFoglio = 1 To FineFoglio - 1

            ' The loop bound guarantees that column A is non-empty here. Column A goes into the
            ' second argument, the slot that the text parsers fill with the document number, and
            ' column C into the fourth, where they pass the total.
            TotaleDocumento = objWs.Cells(RowFoglio, 1).Value.ToString.Replace(" ", "")
            NUMDOC = objWs.Cells(RowFoglio, 2).Value
            NumeroTransazione = objWs.Cells(RowFoglio, 3).Value
            Codice = objWs.Cells(RowFoglio, 5).Value
            lancio = True

            ' An empty column E gives a length of 0, so the row is skipped.
            If Len(Codice) <> 16 Then
                lancio = False

            End If

            ' Column B is used as the date text and needs at least ten characters.
            If Len(NUMDOC) < 10 Then
                lancio = False
            End If

            ' Commas are removed before the numeric check, so "12,50" is tested as "1250".
            If IsNumeric(NumeroTransazione.ToString.Replace(",", "")) = False Then
                lancio = False
            End If

            If lancio = True Then
                ' Characters 0 to 1, 3 to 4 and 6 to 9 of column B are joined with slashes, so the
                ' separators at indices 2 and 5 can be any character.
                Data = CDate(NUMDOC.Substring(0, 2) & "/" & NUMDOC.Substring(3, 2) & "/" & NUMDOC.Substring(6, 4))
                InserisciScontrinodaFile(Codice, TotaleDocumento, LettoreScontrini, NumeroTransazione, Data)
                NumeroRiga = NumeroRiga + 1
            End If

        Next

        Finally
        objWb.close()
        objExcel.quit()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Fatture Inserite  : " & ContatoreInseriti & vbCrLf & "Totale Fatture Già Inserite Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Fatture Già Inserite da File : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

        Return

    End Sub
    ''' <summary>
    ''' Reads a journal in two passes. The first pass collects receipts that start at an "OP: " line
    ''' and take their device from a "KU" line. The second pass collects blocks that start at a
    ''' "Cod. Fisc. " line and uses the last device found in the first pass.
    ''' </summary>
    Private Sub CaricaFileDaKUBEF(ByVal file As String)
        Dim NumeroRiga As Integer = 0
        Dim Data As Date
        Dim LettoreScontrini As String = ""
        Dim NUMDOC As String
        Dim Codice As String


        Dim HO_TROVATO_CODICE As String = "NO"
        Dim TOTALE_SCONTRINO As String
        Dim Colore As String

        Codice = ""
        NUMDOC = ""
        Data = Date.Today

        Colore = ""
        TOTALE_SCONTRINO = ""
        Dim objReader As New System.IO.StreamReader(file)
        Dim riga As String
        riga = ""
        Try

        Do

            riga = objReader.ReadLine()

            If riga Is Nothing Then
            Else
                NumeroRiga = NumeroRiga + 1

                If HO_TROVATO_CODICE = "SI" Then
                    ' Within a record, a new "OP: " line discards everything collected so far. It
                    ' is checked before the data lines, so the same line can still supply data.
                    If riga.Contains("OP: ") Then
                        HO_TROVATO_CODICE = "SI"
                        Codice = ""
                        NUMDOC = ""
                        Colore = ""
                        TOTALE_SCONTRINO = ""
                    End If

                    If riga.Contains("TOTALE EURO") Then
                        TOTALE_SCONTRINO = riga.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    ' A line with ":" and "SF." gives the document number from characters 28 to 31
                    ' and the date from its first eight characters.
                    If riga.Contains(":") And riga.Contains("SF.") Then
                        NUMDOC = riga.Substring(28, 4)
                        Data = CDate(riga.Substring(0, 8))
                    End If


                    If riga.Contains("COD.F: ") Then
                        Codice = riga.Substring(7, 16)
                    End If

                    ' A line holding 22 spaces followed by "KU" gives the device from characters
                    ' 29 to 31. The device is also kept in LettoreScontrini, which survives the
                    ' per-record resets.
                    If riga.Contains("                      KU") Then
                        Colore = riga.Substring(29, 3)
                        LettoreScontrini = Colore
                    End If

                    If NUMDOC <> "" And Codice <> "" And Colore <> "" And TOTALE_SCONTRINO <> "" Then
                        InserisciScontrinodaFile(Codice, NUMDOC, Colore, TOTALE_SCONTRINO, Data)
                        Codice = ""
                        NUMDOC = ""
                        Colore = ""
                        TOTALE_SCONTRINO = ""
                        HO_TROVATO_CODICE = "NO"
                    End If

                Else
                    If riga.Contains("OP: ") Then
                        HO_TROVATO_CODICE = "SI"
                    End If
                End If

            End If
        Loop Until riga Is Nothing

        Finally
        objReader.Close()
        End Try

        ' Every record in the second pass uses the last device seen in the first pass. If the
        ' first pass found no "KU" line, Colore is empty and the second pass inserts nothing.
        Colore = LettoreScontrini

        ContatoreCassaTotale = 0
        HO_TROVATO_CODICE = "NO"
        Dim reader2 As New System.IO.StreamReader(file)
        Dim riga2 As String
        riga2 = ""
        Do
            riga2 = reader2.ReadLine()


            If riga2 Is Nothing Then
            Else
                NumeroRiga = NumeroRiga + 1

                If HO_TROVATO_CODICE = "SI" Then

                    If riga2.Contains("Cod. Fisc. ") Then
                        HO_TROVATO_CODICE = "SI"
                        Codice = riga2.Replace("Cod. Fisc. ", "").Replace(" ", "")
                        NUMDOC = ""
                        TOTALE_SCONTRINO = ""
                    End If

                    If riga2.Contains("TOTALE EURO") Then
                        TOTALE_SCONTRINO = riga2.Replace("TOTALE EURO", "").Replace(" ", "")

                    End If

                    If riga2.Contains(":") And riga2.Contains("SF.") Then
                        NUMDOC = riga2.Substring(28, 4)
                        Data = CDate(riga2.Substring(0, 8))
                    End If

                    If NUMDOC <> "" And Codice <> "" And Colore <> "" And TOTALE_SCONTRINO <> "" Then
                        InserisciScontrinodaFile(Codice, NUMDOC, Colore, TOTALE_SCONTRINO, Data)
                        Codice = ""
                        NUMDOC = ""
                        TOTALE_SCONTRINO = ""
                        HO_TROVATO_CODICE = "NO"
                    End If

                Else
                    ' Unlike the first pass, the arming line itself supplies the tax code, which
                    ' is all the text after "Cod. Fisc. " with spaces removed.
                    If riga2.Contains("Cod. Fisc. ") Then
                        Codice = riga2.Replace("Cod. Fisc. ", "").Replace(" ", "")
                        NUMDOC = ""
                        TOTALE_SCONTRINO = ""
                        HO_TROVATO_CODICE = "SI"
                    End If
                End If

            End If
        Loop Until riga2 Is Nothing

        reader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da KUBE F : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

End Class
