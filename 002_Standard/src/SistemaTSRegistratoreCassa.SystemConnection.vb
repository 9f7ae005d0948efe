' Reads the text journals exported by several cash-register models, picks out receipts that carry
' a customer code, and passes each complete one to InserisciScontrinodaFile. It also bulk-edits
' the document numbers of the rows marked "Da Inoltrare" in DataGridView6. Each parser runs the
' same two-state scan. A line matching the model's "EURO" header opens a receipt. Fields are
' gathered line by line, and the receipt is inserted and the scan closed once every required field
' is filled. At the end each parser closes the shared objConnection, shows the totals, zeroes the
' shared counters and stops Timer3, in that order.
Imports System.Data.OleDb 'libreria per la connessione mdb access
Imports System.IO
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Web
Imports System.Type
Imports System.Data.Odbc

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

#Region "Dichiarazione Variabili"

#End Region

#Region "CaricaDaFile SystemConnectionEleganceP8V"
    ''' <summary>
    ''' Parses a journal whose text has no usable line breaks, so it first rebuilds lines from
    ''' keywords and then scans them. Uses the class-level DataLetta flag, which it both sets and
    ''' clears, as the "date found" marker alongside its local fields.
    ''' </summary>
    Private Sub CaricaFileDaSystemConnectionEleganceP8V(ByVal file1 As String)

        Dim ContatoreRighe As Integer = 0
        Dim totaleButtato As String = "NO"

        Dim CFRIP As String = ""
        Dim ScontNum As String = ""
        Dim DataScont As Date = Date.Today
        Dim SYNum As String = ""

        Dim ImportoTot As String = ""

        Dim textline As String

        Dim objReader As New System.IO.StreamReader(file1)

        Dim line As String

        ' The whole file is read into memory because the character filter and keyword splits below
        ' work on one string.
        line = objReader.ReadToEnd()
        objReader.Close()

        Dim lineBuilder As String = ""
        Dim rigasporca As Object = 0

        ' Keeps only characters with codes 42 to 90, which are digits, uppercase letters and
        ' symbols such as '*', ',', '-', '.', '/' and ':'. Spaces, lowercase letters and the
        ' original line breaks are dropped, so "TOTALE EURO 12,50" becomes "TOTALEEURO12,50".
        For j As Integer = 0 To line.Length - 1
            If Asc(line.Chars(j)) > 41 And Asc(line.Chars(j)) < 91 Then ' Converts character to ASCII code 
                ' e '041' è una ')'  perchè inizio da quella
                ' e '091' è una '['  perchè finisco a 90

                ' Append character to lineBuilder. 
                lineBuilder += line.Chars(j)
                ' The first time the accumulated text contains "EURO", everything gathered so far
                ' is thrown away and replaced by "EURO" plus a line break. rigasporca turns to 1,
                ' so this happens only once per file.
                If lineBuilder.Contains("EURO") And rigasporca = 0 Then
                    lineBuilder = "EURO" & vbCrLf
                    rigasporca = 1
                End If
            End If
        Next

        textline = ""

        ' "TOTALEEURO" is renamed to "TOTALEEURI" for a moment so that the general "EURO" split on
        ' the next line does not break it apart. It is then restored, and it gets its own line
        ' break further down.
        lineBuilder = lineBuilder.Replace("TOTALEEURO", vbCrLf & "TOTALEEURI")
        lineBuilder = lineBuilder.Replace("EURO", vbCrLf & vbCrLf & "EURO" & vbCrLf & vbCrLf)
        lineBuilder = lineBuilder.Replace("TOTALEEURI", "TOTALEEURO")

        lineBuilder = lineBuilder.Replace("RIPRISTINI", vbCrLf & "RIPRISTINI" & vbCrLf)
        lineBuilder = lineBuilder.Replace("CORR.", vbCrLf & "CORR.")
        lineBuilder = lineBuilder.Replace("Q.TA", vbCrLf & "Q.TA")
        lineBuilder = lineBuilder.Replace("SC.", vbCrLf & "SC.")

        lineBuilder = lineBuilder.Replace("DATINONFISCALI", vbCrLf & "DATINONFISCALI" & vbCrLf)

        lineBuilder = lineBuilder.Replace("SF.", vbCrLf & "SF.")
        lineBuilder = lineBuilder.Replace("S.F.", vbCrLf & "S.F.")

        lineBuilder = lineBuilder.Replace("TOTALEEURO", vbCrLf & "TOTALEEURO")
        lineBuilder = lineBuilder.Replace("RESTO", vbCrLf & "RESTO")
        lineBuilder = lineBuilder.Replace("CONTANTI", vbCrLf & "CONTANTI")
        ' Every occurrence of "SY" starts a new line, including one inside a longer token. The
        ' SYNum extraction later relies on such a line ending with the three wanted characters.
        lineBuilder = lineBuilder.Replace("SY", vbCrLf & "SY")
        lineBuilder = lineBuilder.Replace("RAP.", vbCrLf & "RAP.")

        ' Dashed separators become line breaks. The two passes below then collapse the blank
        ' lines: one pass turns four CrLf into two, and the second turns two into one.
        lineBuilder = lineBuilder.Replace("--------", vbCrLf)

        lineBuilder = lineBuilder.Replace(vbCrLf & vbCrLf, vbCrLf)

        lineBuilder = lineBuilder.Replace(vbCrLf & vbCrLf, vbCrLf)


        ' The rebuilt text goes to a scratch file in the startup folder. Deleting it first makes
        ' AppendAllText write a fresh copy instead of growing the old one, and the file is then
        ' re-read line by line.
        If File.Exists((Application.StartupPath & "\SystemConnection.txt")) Then
            File.Delete((Application.StartupPath & "\SystemConnection.txt"))
        End If

        File.AppendAllText((Application.StartupPath & "\SystemConnection.txt"), lineBuilder)

        Dim objReader2 As New System.IO.StreamReader(Application.StartupPath & "\SystemConnection.txt")
        ' Iterate through all lines of the file
        Do
            textline = objReader2.ReadLine()
            If textline IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                ' The "SI" state means a receipt header has been seen and fields are being
                ' collected. The "NO" state only looks for the next header.
                If totaleButtato = "SI" Then

                    ' A new non-total "EURO" header inside an open receipt discards any fields
                    ' gathered so far. An incomplete receipt is therefore dropped, never merged
                    ' with the next one.
                    If textline.Contains("EURO") And Not textline.Contains("TOTALE") Then ' le vendite
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc

                        'ALLORA ho una riga successiva col Totale Scontrino, Data e ora scontrino e Z
                        CFRIP = ""
                        ScontNum = ""
                        ImportoTot = ""
                        SYNum = ""
                        DataLetta = 0
                    End If

                    If textline.Contains("TOTALEEURO") Then ' le vendite
                        ' Everything except the amount is removed, so "TOTALEEURO12,50" yields
                        ' "12,50". The amount stays a string.
                        ImportoTot = textline.Replace("TOTALEEURO", "").Replace(" ", "")
                    End If


                    ' On a RESTO line with a '-', the date is the 8 characters that start 13 from
                    ' the end and the code is the 16 that start 29 from the end. For a
                    ' 40-character line that is indices 27 to 34 and 11 to 26. Only the code read
                    ' is guarded; a line under 29 characters leaves CFRIP empty, so no insert
                    ' happens for it.
                    If textline.Contains("RESTO") And textline.Contains("-") And Not textline.Contains("DEL") Then
                        DataScont = CDate(textline.Substring(textline.Length - 13, 8))
                        DataLetta = 1

                        Try
                            CFRIP = textline.Substring(textline.Length - 29, 16)
                        Catch ex As Exception
                            CFRIP = ""
                        End Try

                    End If


                    If textline.Contains("SF.") Then ' le vendite
                        ScontNum = textline.Replace("SF.", "").Replace(" ", "")
                    End If

                    ' SEMPRE A FINE DI LETTURA, SPOSTATO PER CORRETTEZZA DELLA PRIMA RIGA, MI APPOGIO ALLA RIGA SUCCESSIVA
                    If textline.Contains("SY") Then ' le vendite
                        ' SYNum is the last three characters of any line containing "SY".
                        SYNum = textline.Substring(textline.Length - 3, 3)
                    End If

                    ' All five values must be present in the same open receipt, whatever order
                    ' they arrived in. After the insert the state returns to "NO", so the next
                    ' receipt needs its own header.
                    If ScontNum <> "" And CFRIP <> "" And SYNum <> "" And ImportoTot <> "" And DataLetta <> 0 Then
                        ' RICERCO CONTATORE REPARTO
                        InserisciScontrinodaFile(CFRIP, ScontNum, SYNum, ImportoTot, DataScont)

                        CFRIP = ""
                        ScontNum = ""
                        ImportoTot = ""
                        SYNum = ""
                        totaleButtato = "NO" 'TOLTO
                        DataLetta = 0
                    End If
                Else

                    ' Outside a receipt, a line with "EURO" but not "TOTALE" opens one and starts
                    ' from empty fields.
                    If textline.Contains("EURO") And Not textline.Contains("TOTALE") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"
                        CFRIP = ""
                        ScontNum = ""
                        ImportoTot = ""
                        SYNum = ""
                        DataLetta = 0
                    End If

                End If 'CASO TOTALE BUTTATO O NO
            End If

        Loop Until textline Is Nothing

        objReader2.Close()

        ' The shared connection is closed only if it is still open, so the summary runs with it
        ' closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' The counters shown here are class-level and zeroed right after, so each import reports
        ' only its own totals.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da System Connection Elegance Plus 8 V : " & ContatoreStoricoTempCassa & "", vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
#End Region

#Region "CaricaDaFile DitronRS40EJ"

    ''' <summary>
    ''' Parses a journal that already has proper lines. A first pass over a second reader on the
    ''' same file finds SYNum once, and the main pass collects the other fields per receipt.
    ''' </summary>
    Private Sub CaricaFileDaDitronRS40EJ(ByVal file1 As String)

        Dim ContatoreRighe As Integer = 0
        Dim totaleButtato As String = "NO"

        Dim CFRIP As String = ""
        Dim ScontNum As String = ""
        Dim DataScont As Date = Date.Today
        Dim SYNum As String = ""

        Dim TotaleRighe As String = ""

        Dim objReader As New System.IO.StreamReader(file1)
        Dim textline3 As String = ""
        Dim objReader2 As New System.IO.StreamReader(file1)
        Dim textline4 As String = ""
        ' Stops at the first line containing " EG ". It strips every "EG" and all spaces and keeps
        ' the last three characters, so "  EG 12345678" gives "678". If no such line exists, SYNum
        ' stays empty and no receipt in the file is inserted.
        Do
            textline4 = objReader2.ReadLine()
            If textline4 IsNot Nothing Then
                If textline4.Contains(" EG ") Then
                    SYNum = textline4.Replace("EG", "").Replace(" ", "")
                    SYNum = SYNum.Substring(SYNum.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until textline4 Is Nothing
        objReader2.Close()

        Do
            textline3 = objReader.ReadLine()
            If textline3 IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                If totaleButtato = "SI" Then

                    ' A repeated header resets the partial receipt but leaves SYNum alone, because
                    ' it is file-wide here and is never cleared.
                    If textline3.Contains("  EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"
                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        DataLetta = 0
                    End If

                    If textline3.Contains("TOTALE ") And Not textline3.Contains("CASSA ") Then
                        ' Drops the character at index 7, which is the one right after "TOTALE "
                        ' when the label starts the line. It then strips the label and spaces to
                        ' leave the amount. Lines with "CASSA " are excluded.
                        TotaleRighe = textline3.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                    End If

                    ' A line with both ':' and '-' is taken as the timestamp, unless it is the
                    ' seal or a "DATA" line. With spaces removed, its first ten characters are
                    ' parsed as the date.
                    If textline3.Contains(":") And textline3.Contains("-") And Not textline3.Contains("SIGILLO") And Not textline3.Contains("DATA") Then
                        DataScont = CDate(textline3.Replace(" ", "").Substring(0, 10))
                        DataLetta = 1
                    End If

                    If textline3.Contains("SCONTRINO FISCALE N. ") Then ' le vendite
                        ' The number is read from fixed positions 20 to 23 relative to the line
                        ' start, with spaces removed. It depends on the label sitting at column
                        ' zero.
                        ScontNum = textline3.Substring(20, 4).Replace(" ", "")
                    End If

                    ' The value sits on the line after the label. Reading it here consumes that
                    ' line, so it is not tested against the other patterns and is not counted in
                    ' ContatoreRighe.
                    If textline3.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        textline3 = objReader.ReadLine()
                        CFRIP = textline3.Replace("*", "").Replace(" ", "")
                    End If

                    ' SEMPRE A FINE DI LETTURA, SPOSTATO PER CORRETTEZZA DELLA PRIMA RIGA, MI APPOGIO ALLA RIGA SUCCESSIVA



                    If ScontNum <> "" And CFRIP <> "" And SYNum <> "" And TotaleRighe <> "" And DataLetta <> 0 Then
                        ' RICERCO CONTATORE REPARTO
                        InserisciScontrinodaFile(CFRIP.ToUpper, ScontNum, SYNum, TotaleRighe, DataScont)

                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        ' SYNum is deliberately not cleared, so every receipt in the file shares
                        ' the serial found in the first pass.
                        totaleButtato = "NO"
                        DataLetta = 0
                    End If
                Else

                    If textline3.Contains("  EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"

                    End If

                End If 'CASO TOTALE BUTTATO O NO
            End If

        Loop Until textline3 Is Nothing

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Progress : " & ContatoreStoricoTempCassa & "", vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

#End Region

#Region "CaricaDaFile MIAMIecr3i"

    ''' <summary>
    ''' Single-pass parser keyed on a header made of 18 spaces plus "EURO". It does not use
    ''' DataLetta: a receipt can be inserted with the date of an earlier receipt, or today's date if
    ''' no date line was matched.
    ''' </summary>
    Private Sub CaricaFileDaMIAMIecr3i(ByVal percorsofile As String)
        Dim ContatoreRighe As Integer = 0
        Dim totaleButtato As String = "NO"

        Dim CFRIP As String = ""
        Dim ScontNum As String = ""
        Dim DataScont As Date = Date.Today
        Dim SYNum As String = ""

        Dim ImportoTot As String = ""

        Dim textline As String

        Dim objReader As New System.IO.StreamReader(percorsofile)
        textline = ""

        Do
            textline = objReader.ReadLine()
            If textline IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                If totaleButtato = "SI" Then

                    ' Resets all four fields, including SYNum, because in this format the serial
                    ' is read per receipt from its "IDT SR" line.
                    If textline.Contains("                  EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        CFRIP = ""
                        ScontNum = ""
                        SYNum = ""
                        ImportoTot = ""

                    End If

                    If textline.Contains("TOTALE EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        ImportoTot = textline.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    ' One line carries both the date and the receipt number. The first ten
                    ' characters are parsed as the date, and characters 20 to 23 become ScontNum
                    ' without trimming. The length check guarantees index 20 exists, but not index
                    ' 23.
                    If textline.Contains(":") And textline.Contains("SF") And textline.Contains("-") And textline.Length > 20 Then
                        DataScont = CDate(textline.Substring(0, 10))

                        ScontNum = textline.Substring(20, 4)

                    End If

                    ' As in the Ditron format, the customer code is on the following line and that
                    ' line is consumed here.
                    If textline.Contains("CODICE FISCALE CLIENTE") Then ' le vendite
                        textline = objReader.ReadLine()
                        CFRIP = textline.Replace(" ", "")
                    End If

                    If textline.Contains("IDT SR") Then ' le vendite
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        SYNum = textline.Substring(16, 3)
                    End If

                    ' Only four fields are required here. DataScont is never reset, so it carries
                    ' over between receipts.
                    If ScontNum <> "" And CFRIP <> "" And SYNum <> "" And ImportoTot <> "" Then
                        ' RICERCO CONTATORE REPARTO

                        InserisciScontrinodaFile(CFRIP, ScontNum, SYNum, ImportoTot, DataScont)

                        CFRIP = ""
                        ScontNum = ""
                        ImportoTot = ""
                        SYNum = ""
                        totaleButtato = "NO"
                    End If
                Else

                    If textline.Contains("                  EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"
                    End If

                End If 'CASO TOTALE BUTTATO O NO
            End If

        Loop Until textline Is Nothing

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da MIAMI ecr 3i : " & ContatoreStoricoTempCassa & "", vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
#End Region

#Region "CaricaDaFile MicrelecM110"

    ''' <summary>
    ''' Follows the Ditron flow: a pre-scan fixes SYNum from the first "##  CA " line, then the main
    ''' scan collects the total, date, number and code for each receipt.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecM110(ByVal file1 As String)


        Dim ContatoreRighe As Integer = 0
        Dim totaleButtato As String = "NO"

        Dim CFRIP As String = ""
        Dim ScontNum As String = ""
        Dim DataScont As Date = Date.Today
        Dim SYNum As String = ""

        Dim TotaleRighe As String = ""
        Dim objReader As New System.IO.StreamReader(file1)
        Dim textline3 As String = ""

        Dim objReader2 As New System.IO.StreamReader(file1)
        Dim textline4 As String = ""
        Do
            textline4 = objReader2.ReadLine()
            If textline4 IsNot Nothing Then
                ' Removes the marker and spaces and keeps the last three characters, e.g. "##  CA
                ' 0042137" gives "137".
                If textline4.Contains("##  CA ") Then
                    SYNum = textline4.Replace("##  CA ", "").Replace(" ", "")
                    SYNum = SYNum.Substring(SYNum.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until textline4 Is Nothing
        objReader2.Close()

        Do
            textline3 = objReader.ReadLine()
            If textline3 IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                If totaleButtato = "SI" Then

                    If textline3.Contains("                           EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"
                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        DataLetta = 0
                    End If

                    If textline3.Contains("TOTALE ") And Not textline3.Contains("CASSA ") Then
                        ' Keeps what follows the last space, so "TOTALE      12,50" yields
                        ' "12,50". That works only if the amount itself contains no space.
                        TotaleRighe = textline3.Substring(textline3.LastIndexOf(" "), textline3.Length - textline3.LastIndexOf(" ")).Replace(" ", "")
                    End If

                    ' SEMPRE A FINE DI LETTURA, SPOSTATO PER CORRETTEZZA DELLA PRIMA RIGA, MI APPOGIO ALLA RIGA SUCCESSIVA
                    If textline3.Contains(":") And textline3.Contains("/") And Not textline3.Contains("INIZ.GIORN.EL:") And Not textline3.Contains("DATA") Then
                        DataScont = CDate(textline3.Substring(0, 10))
                        DataLetta = 1
                    End If

                    If textline3.Contains("SCONTRINO FISCALE N.") Then ' le vendite
                        ' Removing the label and all spaces leaves just the receipt number.
                        ScontNum = textline3.Replace("SCONTRINO FISCALE N.", "").Replace(" ", "")
                    End If

                    If textline3.Contains("C.F.-P.IVA: ") Then ' le vendite
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        CFRIP = textline3.Replace("C.F.-P.IVA: ", "").Replace(" ", "")
                    End If

                    If ScontNum <> "" And CFRIP <> "" And SYNum <> "" And TotaleRighe <> "" And DataLetta <> 0 Then
                        ' RICERCO CONTATORE REPARTO
                        InserisciScontrinodaFile(CFRIP.ToUpper, ScontNum, SYNum, TotaleRighe, DataScont)

                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        ' As with Ditron, SYNum survives the reset and applies to every later
                        ' receipt in the file.
                        totaleButtato = "NO"
                        DataLetta = 0
                    End If
                Else
                    If textline3.Contains("                           EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"

                    End If
                End If 'CASO TOTALE BUTTATO O NO
            End If

        Loop Until textline3 Is Nothing

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Progress : " & ContatoreStoricoTempCassa & "", vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
#End Region

#Region "CaricaDaFile RCHTILL"
    ''' <summary>
    ''' Like the first parser, it first rewrites the text by adding line breaks before known markers
    ''' and saves it to a scratch file, then scans that file. Unlike that parser it keeps spaces and
    ''' lowercase letters, so the fixed column offsets below refer to the original layout.
    ''' </summary>
    Private Sub CaricaFileDaRCHTILL(ByVal file1 As String)

        Dim ContatoreRighe As Integer = 0

        Dim CFRIP As String = ""
        Dim ScontNum As String = ""
        Dim DataScont As Date = Date.Today
        Dim SYNum As String = ""

        Dim textline As String
        Dim totaleButtato As String = "NO"
        Dim TotaleRighe As String = ""

        Dim objReader As New System.IO.StreamReader(file1)

        Dim line As String

        line = objReader.ReadToEnd()
        objReader.Close()

        Dim lineBuilder As String = ""
        Dim rigasporca As Object = 0

        ' The 28-space "EURO" header is put on a line of its own, so the header test never also
        ' matches a data line.
        line = line.Replace("                            EURO", vbCrLf & "                            EURO" & vbCrLf)
        line = line.Replace("CONTANTI", vbCrLf & "CONTANTI")
        line = line.Replace("TOTALE lmn", vbCrLf & "TOTALE lmn")
        line = line.Replace("NR.", vbCrLf & "NR.")
        line = line.Replace("--------------------------------", vbCrLf & "--------------------------------" & vbCrLf)
        line = line.Replace("SUB-TOTALE", vbCrLf & "SUB-TOTALE")
        line = line.Replace("REP.IVA", vbCrLf & "REP.IVA")
        line = line.Replace("        *** S2", vbCrLf & "        *** S2")
        line = line.Replace("RIPRISTINI", vbCrLf & "RIPRISTINI")
        line = line.Replace("SCONTRINI", vbCrLf & "SCONTRINI")
        line = line.Replace("    AZZERAMENTO", vbCrLf & "    AZZERAMENTO")
        line = line.Replace("DOCUMENTI", vbCrLf & "DOCUMENTI")
        line = line.Replace("C.F. ", vbCrLf & "C.F. ")

        lineBuilder = line

        textline = ""

        ' As above, the scratch file is deleted and rewritten so that each run parses only the
        ' current journal.
        If File.Exists((Application.StartupPath & "\RCHTill.txt")) Then
            File.Delete((Application.StartupPath & "\RCHTill.txt"))
        End If

        File.AppendAllText((Application.StartupPath & "\RCHTill.txt"), lineBuilder)

        Dim objReader2 As New System.IO.StreamReader(Application.StartupPath & "\RCHTill.txt")
        ' Iterate through all lines of the file
        Do
            textline = objReader2.ReadLine()
            If textline IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                If totaleButtato = "SI" Then

                    ' Inside a receipt only the exact 28-space header resets the fields. The
                    ' opening test in the "NO" state is looser and accepts any line with "EURO"
                    ' but not "TOTALE".
                    If textline.Contains("                            EURO") And Not textline.Contains("TOTALE") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc

                        'ALLORA ho una riga successiva col Totale Scontrino, Data e ora scontrino e Z
                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        SYNum = ""
                    End If

                    ' SEMPRE A FINE DI LETTURA, SPOSTATO PER CORRETTEZZA DELLA PRIMA RIGA, MI APPOGIO ALLA RIGA SUCCESSIVA
                    If textline.Contains("TOTALE lmn") Then
                        ' Ricerco il num reparto dal nome del giorno e dal Num.Z
                        TotaleRighe = textline.Replace("TOTALE lmn", "").Replace(" ", "")
                    End If

                    If textline.Contains("C.F. ") Then
                        ' Ricerco il num reparto dal nome del giorno e dal Num.Z

                        CFRIP = textline.Replace("C.F. ", "").Replace(" ", "")
                    End If

                    ' The "NR." line with a ':' holds both values at fixed columns. The date is
                    ' characters 17 to 24 and ScontNum is characters 3 to 6. Lines with "DEL" are
                    ' skipped.
                    If textline.Contains("NR.") And textline.Contains(":") And Not textline.Contains("DEL") Then
                        ' Ricerco il num reparto dal nome del giorno e dal Num.Z

                        DataScont = CDate(textline.Substring(17, 8))

                        ScontNum = textline.Substring(3, 4)
                    End If

                    ' The serial is the three characters at indices 20 to 22 of the "*** S2 "
                    ' line, and it is read again for each receipt.
                    If textline.Contains("*** S2 ") Then
                        SYNum = textline.Substring(20, 3)
                    End If

                    ' Like MIAMI, no date flag is required, so DataScont may still hold a previous
                    ' receipt's date or today's date.
                    If ScontNum <> "" And CFRIP <> "" And SYNum <> "" And TotaleRighe <> "" Then
                        ' RICERCO CONTATORE REPARTO

                        InserisciScontrinodaFile(CFRIP, ScontNum, SYNum, TotaleRighe, DataScont)

                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        SYNum = ""
                        totaleButtato = "NO"
                    End If

                Else
                    If textline.Contains("EURO") And Not textline.Contains("TOTALE") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"
                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        SYNum = ""
                    End If
                End If 'CASO TOTALE BUTTATO O NO
            End If

        Loop Until textline Is Nothing

        objReader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da RCH TILL : " & ContatoreStoricoTempCassa & "", vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
#End Region

#Region "CaricaDaFile RCHGlobe"

    ''' <summary>
    ''' Same two-pass layout as Ditron. The serial comes once from the first " R7 " line, and then
    ''' each receipt is read from its "TOTALE lmn", "NR." and single-'#' lines.
    ''' </summary>
    Private Sub CaricaFileDaRCHGlobe(ByVal file1 As String)

        Dim ContatoreRighe As Integer = 0
        Dim totaleButtato As String = "NO"

        Dim CFRIP As String = ""
        Dim ScontNum As String = ""
        Dim DataScont As Date = Date.Today
        Dim SYNum As String = ""

        Dim TotaleRighe As String = ""

        Dim objReader As New System.IO.StreamReader(file1)

        Dim textline3 As String = ""
        Dim objReader2 As New System.IO.StreamReader(file1)
        Dim textline4 As String = ""
        Do
            textline4 = objReader2.ReadLine()
            If textline4 IsNot Nothing Then
                ' Strips "R7", "##" and spaces and keeps the last three characters. SYNum then
                ' stays fixed for the whole file.
                If textline4.Contains(" R7 ") Then
                    SYNum = textline4.Replace("R7", "").Replace("##", "").Replace(" ", "")
                    SYNum = SYNum.Substring(SYNum.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until textline4 Is Nothing
        objReader2.Close()

        Do
            textline3 = objReader.ReadLine()
            If textline3 IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                If totaleButtato = "SI" Then

                    If textline3.Contains("  EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"
                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                    End If


                    If textline3.Contains("TOTALE lmn") Then
                        TotaleRighe = textline3.Replace("TOTALE lmn", "").Replace(" ", "")
                    End If

                    ' SEMPRE A FINE DI LETTURA, SPOSTATO PER CORRETTEZZA DELLA PRIMA RIGA, MI APPOGIO ALLA RIGA SUCCESSIVA
                    If textline3.Contains(":") And textline3.Contains("/") And textline3.Contains("NR.") Then
                        DataScont = CDate(textline3.Replace(" ", "").Substring(0, 8))
                        ScontNum = textline3.Remove(0, 14).Replace("NR.", "").Replace(" ", "")
                    End If


                    ' A line with a single '#' marker is the customer code. Lines with "##" (the
                    ' serial line) and seal lines are excluded, and the '#' signs are stripped.
                    If textline3.Contains("#") And Not textline3.Contains("##") And Not textline3.Contains("SIGILLO") Then
                        CFRIP = textline3.Replace("#", "").Replace(" ", "")
                    End If

                    ' Four fields are required, with no date check. On insert the code is passed
                    ' upper-cased.
                    If ScontNum <> "" And CFRIP <> "" And SYNum <> "" And TotaleRighe <> "" Then
                        ' RICERCO CONTATORE REPARTO
                        InserisciScontrinodaFile(CFRIP.ToUpper, ScontNum, SYNum, TotaleRighe, DataScont)

                        CFRIP = ""
                        ScontNum = ""
                        TotaleRighe = ""
                        totaleButtato = "NO"
                    End If
                Else

                    If textline3.Contains("  EURO") Then
                        'SE TROVO UNA RIGA COL NUMERO SERIALE DAI VALORE AD NDoc
                        totaleButtato = "SI"

                    End If


                End If 'CASO TOTALE BUTTATO O NO
            End If

        Loop Until textline3 Is Nothing

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Progress : " & ContatoreStoricoTempCassa & "", vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

#End Region

    Private Sub TextBox82_TextChanged(sender As Object, e As EventArgs) Handles TextBox82.TextChanged

    End Sub

    Private Sub PictureBox77_Click(sender As Object, e As EventArgs) Handles PictureBox77.Click
        ' Help text for the prefix/suffix tool. TextBox82 supplies the text to add.
        MsgBox("Aggiunge un prefisso o un suffisso a TUTTI i Numeri dei Documenti 'Da Inoltrare' dell'elenco Visualizzato." & vbCrLf & "Si può anche rimuovere una parte del testo.", vbInformation)
    End Sub

    ''' <summary>
    ''' Needs a non-empty grid and two separate Yes answers before any row is changed.
    ''' </summary>
    Private Sub Button63_Click(sender As Object, e As EventArgs) Handles Button63.Click
        ' AGGIUNGI PREFISSO BTN
        If DataGridView6.RowCount > 0 Then

            If MsgBox("Modificare tutti i documenti 'Da Inoltrare' dell'elenco visualizzato, aggiungendo il prefisso '" & TextBox82.Text & "'?", MsgBoxStyle.YesNo) = vbYes Then
                If MsgBox("Seconda Conferma." & vbCrLf & "Modificare tutti i documenti 'Da Inoltrare' dell'elenco visualizzato, aggiungendo il prefisso '" & TextBox82.Text & "'?", MsgBoxStyle.YesNo) = vbYes Then
                    ''Inizio seconda conferma

                    AggiungiPrefissoATuttoElenco()


                    'FINE conferma doppia
                End If
            End If
        Else
            MsgBox("Elenco vuoto!", vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites NumeroDocumento in the TabCassa table for each grid row whose column 6 reads "Da
    ''' Inoltrare". Column 3 supplies the current number and column 0 supplies the ID. The new value
    ''' is built from the grid, so running it twice adds the prefix twice: "X12" becomes "AX12" and
    ''' then "AAX12".
    ''' </summary>
    Private Sub AggiungiPrefissoATuttoElenco()
        Dim strsql As String = ""

        ' The shared connection is opened only if closed, and is closed again after the loop.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myadapter3 As OleDbDataAdapter
        For i As Integer = 0 To DataGridView6.RowCount - 1 ''Riga
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                ' The table name is concatenated because OleDb parameters can only carry values.
                ' The '?' placeholders are bound by position, so the new number must be added
                ' before the ID.
                strsql = "UPDATE " & TabCassa & " SET NumeroDocumento=? WHERE ID=?"

                Dim command3 As New OleDbCommand(strsql, objConnection)
                command3.Parameters.AddWithValue("?", TextBox82.Text & DataGridView6.Item(3, i).Value)
                command3.Parameters.AddWithValue("?", DataGridView6.Item(0, i).Value)
                myadapter3 = command3.ExecuteScalar
            End If
        Next

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Operazione Terminata!", vbInformation)

        ' The grid is reloaded from the table, so it shows the stored numbers after the update.
        RiempiListaDaTABCassa()


    End Sub

    ''' <summary>
    ''' Mirrors the prefix button: an empty grid is refused, and two confirmations are needed.
    ''' </summary>
    Private Sub Button65_Click(sender As Object, e As EventArgs) Handles Button65.Click
        ' AGGIUNGI SUFFISSO BTN

        If DataGridView6.RowCount > 0 Then

            If MsgBox("Modificare tutti i documenti 'Da Inoltrare' dell'elenco visualizzato, aggiungendo il suffisso '" & TextBox82.Text & "'?", MsgBoxStyle.YesNo) = vbYes Then
                If MsgBox("Seconda Conferma." & vbCrLf & "Modificare tutti i documenti 'Da Inoltrare' dell'elenco visualizzato, aggiungendo il suffisso '" & TextBox82.Text & "'?", MsgBoxStyle.YesNo) = vbYes Then
                    ''Inizio seconda conferma

                    AggiungiSuffissoATuttoElenco()

                    ''FINE conferma doppia
                End If
            End If
        Else
            MsgBox("Elenco vuoto!", vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Same row selection and binding order as the prefix routine, but the text from TextBox82 is
    ''' appended after the current number from column 3. Repeated runs append it again each time.
    ''' </summary>
    Private Sub AggiungiSuffissoATuttoElenco()
        Dim strsql As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myadapter3 As OleDbDataAdapter
        For i As Integer = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                strsql = "UPDATE " & TabCassa & " SET NumeroDocumento=? WHERE ID=?"
                Dim command3 As New OleDbCommand(strsql, objConnection)
                command3.Parameters.AddWithValue("?", DataGridView6.Item(3, i).Value & TextBox82.Text)
                command3.Parameters.AddWithValue("?", DataGridView6.Item(0, i).Value)
                myadapter3 = command3.ExecuteScalar
            End If
        Next
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Operazione Terminata!", vbInformation)
        ' The grid is reloaded after the connection is closed so it matches the updated table.
        RiempiListaDaTABCassa()
    End Sub
End Class
