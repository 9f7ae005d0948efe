' Turns cash-register journal exports into receipt records, with one parser per register layout
' and three loaders for semicolon-separated exports. Each journal parser scans the file line by
' line as a small state machine. It waits for a header line, collects a fiscal code, receipt
' number, date, total and a three-character code, then hands them to InserisciScontrinodaFile and
' waits for the next header. After each parse it closes the shared objConnection, shows
' ContatoreInseriti, ContatoreStoricoListaVendite and ContatoreStoricoTempCassa in a summary box,
' zeroes them and stops Timer3. The loaders instead insert each CSV row directly into a per-model
' temporary table through objConnection.
Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 once a date line has been parsed for the receipt being collected, and back to 0 on
    ''' every new header and after every insert; the Emotiq Note and Micrelec parsers both require
    ''' it before inserting. Being a field, it is not reset when either method starts.
    ''' </summary>
    Private DataLetta As Integer

    ''' <summary>
    ''' Makes two passes over file1: a first pass finds one three-character code used for every
    ''' receipt in the file, then a second pass collects and inserts the receipts.
    ''' </summary>
    Private Sub CaricaFileDaEmotiqNote(ByVal file1 As String)
        Dim Riga As Integer = 0
        Dim PartitaIvaEmotiq As String
        Dim DataEmotiq As Date
        Dim NumeroScontrinoEmotiq As String
        Dim TotaleEmotiq As String
        ' "NO" means header lines are awaited and all other lines are ignored; "SI" means fields
        ' of the current receipt are being collected.
        Dim RicominciaScansioneEmotiq As String = "NO"
        PartitaIvaEmotiq = ""
        NumeroScontrinoEmotiq = ""
        DataEmotiq = Date.Today
        TotaleEmotiq = ""

        ' "SI" after a "DOCUMENTO COMMERCIALE" header, which enables the second date layout read
        ' at offset 9 further down.
        Dim SiNoEmotiq As String
        Dim riga1Emotiq As String

        ' Despite its name, this receives the amount taken from the receipt's TOTALE line and is
        ' passed as the fourth argument of InserisciScontrinodaFile.
        Dim SostituisciPartitaIvaEmotiq As String = ""
        SiNoEmotiq = "NO"

        ' Two independent readers on the same file: iFileReader drives the main scan, and
        ' iFileReader2 is consumed and closed by the pre-pass first.
        Dim iFileReader As New System.IO.StreamReader(file1)
        riga1Emotiq = ""
        Dim iFileReader2 As New System.IO.StreamReader(file1)
        Dim riga2Emotiq As String = ""

        ' Pre-pass: the first line containing " NO " gives the code. For example "X NO 922"
        ' becomes "X922" and keeps "922". If fewer than three characters remain, Substring throws.
        Do
            riga2Emotiq = iFileReader2.ReadLine()
            If (riga2Emotiq IsNot Nothing) Then
                If riga2Emotiq.Contains(" NO ") Then
                    TotaleEmotiq = riga2Emotiq.Replace(" NO ", "").Replace(" ", "")
                    TotaleEmotiq = TotaleEmotiq.Substring(TotaleEmotiq.Length() - 3, 3)
                    Exit Do
                End If
            End If
        Loop While Not (riga2Emotiq Is Nothing)
        iFileReader2.Close()

        ' Falls back to the " N2 " marker only when no " NO " line exists. If neither marker is
        ' found, TotaleEmotiq stays empty, the insert condition below can never hold, and the
        ' summary still appears with nothing inserted.
        If TotaleEmotiq = "" Then
            Dim iFileReader3 As New System.IO.StreamReader(file1)
            Dim riga2Emotiq2 As String = ""
            Do
                riga2Emotiq2 = iFileReader3.ReadLine()
                If (riga2Emotiq2 IsNot Nothing) Then
                    If riga2Emotiq2.Contains(" N2 ") Then
                        TotaleEmotiq = riga2Emotiq2.Replace(" N2 ", "").Replace(" ", "")
                        TotaleEmotiq = TotaleEmotiq.Substring(TotaleEmotiq.Length() - 3, 3)
                        Exit Do
                    End If
                End If
            Loop While Not (riga2Emotiq2 Is Nothing)
            iFileReader3.Close()
        End If

        ' Main pass: lines are inspected only after a header has switched the state to "SI".
        Do
            riga1Emotiq = iFileReader.ReadLine()
            If (riga1Emotiq IsNot Nothing) Then
                Riga = Riga + 1
                ' Header lines met while already collecting discard any partial receipt, so a
                ' receipt missing one field is silently dropped when the next one starts.
                If (RicominciaScansioneEmotiq = "SI") Then
                    ' SCANSIONE DEL DOCUMENTO FISCALE
                    If riga1Emotiq.Contains("                            EURO") Then
                        RicominciaScansioneEmotiq = "SI"
                        PartitaIvaEmotiq = ""
                        NumeroScontrinoEmotiq = ""
                        SostituisciPartitaIvaEmotiq = ""
                        DataLetta = 0
                        SiNoEmotiq = "NO"
                    End If
                    ' Unlike the "EURO" header, this header also turns on the "DOCUMENTO
                    ' COMMERCIALE" date layout.
                    If riga1Emotiq.Contains("     DOCUMENTO COMMERCIALE") Then
                        RicominciaScansioneEmotiq = "SI"
                        PartitaIvaEmotiq = ""
                        NumeroScontrinoEmotiq = ""
                        SostituisciPartitaIvaEmotiq = ""
                        DataLetta = 0
                        SiNoEmotiq = "SI"
                    End If
                    ' **************************************************
                    ' SCANSIONE DEL TOTALE DELLO SCONTRINO
                    If riga1Emotiq.Contains("TOTALE ") And Not (riga1Emotiq.Contains("CASSA ")) Then
                        ' Keeps the text after the last space of any TOTALE line that is not a
                        ' CASSA line. For example "TOTALE      12,50" gives " 12,50" and then
                        ' "12,50".
                        SostituisciPartitaIvaEmotiq = riga1Emotiq _
                            .Substring(riga1Emotiq.LastIndexOf(" "), riga1Emotiq.Length() - riga1Emotiq.LastIndexOf(" ")) _
                            .Replace(" ", "")
                    End If
                    ' A "TOTALE COMPLESSIVO" line also matched the previous test; this overrides
                    ' it with the whole line minus the label, spaces removed.
                    If (riga1Emotiq.Contains("TOTALE COMPLESSIVO")) Then
                        SostituisciPartitaIvaEmotiq = riga1Emotiq.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If
                    ' **************************************************
                    If riga1Emotiq.Contains(":") And riga1Emotiq.Contains("-") And riga1Emotiq.Contains("SCONTR. N.") And Not (riga1Emotiq.Contains("AZZERAM")) And Not (riga1Emotiq.Contains("SIGILLO")) And Not (riga1Emotiq.Contains("INIZ.")) And Not (riga1Emotiq.Contains("DATA")) Then
                        ' The date is the first ten characters and the number is characters 27–31
                        ' with spaces removed, so the line must be at least 32 characters long.
                        ' Assigning the string to a Date uses implicit conversion, which throws if
                        ' the text does not parse in the current culture.
                        DataEmotiq = riga1Emotiq.Substring(0, 10)
                        NumeroScontrinoEmotiq = riga1Emotiq.Substring(27, 5).Replace(" ", "")
                        DataLetta = 1
                    End If
                    ' **************************************************

                    If (riga1Emotiq.Contains(":") And riga1Emotiq.Contains("-") And SiNoEmotiq = "SI") Then
                        ' For "DOCUMENTO COMMERCIALE" receipts, any line with ":" and "-" supplies
                        ' the date from offset 9. When both date tests match the same line, this
                        ' later read wins.
                        DataEmotiq = riga1Emotiq.Substring(9, 10)
                        DataLetta = 1
                    End If
                    ' **************************************************
                    ' SCANSIONE DEL NUMERO DELLO SCONTRINO
                    If riga1Emotiq.Contains("DOCUMENTO N.") Then
                        ' Four characters from offset 23; later matches overwrite earlier ones
                        ' until the receipt is inserted.
                        NumeroScontrinoEmotiq = riga1Emotiq.Substring(23, 4)
                    End If
                    ' **************************************************

                    ' SCANSIONE DEL CODICE FISCALE DELLO SCONTRINO
                    If riga1Emotiq.Contains("CODICE FISCALE: ") Then
                        ' The fiscal code is upper-cased only at the insert call, so the
                        ' comparison with empty here is case-free.
                        PartitaIvaEmotiq = riga1Emotiq.Replace("CODICE FISCALE: ", "").Replace(" ", "")
                    End If
                    ' **************************************************

                    If (NumeroScontrinoEmotiq <> "" And PartitaIvaEmotiq <> "" And TotaleEmotiq <> "" And SostituisciPartitaIvaEmotiq <> "" And DataLetta <> 0) Then
                        ' Only reached when all five parts are present, in any order of lines.
                        ' After inserting, the state returns to "NO", so a new header must appear
                        ' before the next receipt. SiNoEmotiq is not reset here; it becomes "NO"
                        ' only when an "EURO" header is seen while already collecting.
                        InserisciScontrinodaFile(PartitaIvaEmotiq.ToUpper(), NumeroScontrinoEmotiq, TotaleEmotiq,
                                                 SostituisciPartitaIvaEmotiq, DataEmotiq)
                        PartitaIvaEmotiq = ""
                        NumeroScontrinoEmotiq = ""
                        SostituisciPartitaIvaEmotiq = ""
                        RicominciaScansioneEmotiq = "NO"
                        DataLetta = 0
                    End If
                Else
                    ' In the waiting state, an "EURO" header starts collection but leaves
                    ' SiNoEmotiq as it was.
                    If (riga1Emotiq.Contains("                            EURO")) Then
                        RicominciaScansioneEmotiq = "SI"
                    End If
                    If (riga1Emotiq.Contains("     DOCUMENTO COMMERCIALE")) Then
                        RicominciaScansioneEmotiq = "SI"
                        SiNoEmotiq = "SI"
                    End If
                End If
            End If
        Loop While Not (riga1Emotiq Is Nothing)
        iFileReader.Close()
        ' The connection is closed here, after the scan, not per receipt.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ' ContatoreCassaTotale is set to ProgressBar1.Maximum while the summary box is open, and
        ' back to zero afterwards.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox(
            "Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & _
             "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & _
            "Totale Scontrini Già Inseriti da Emotiq Note : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ' Zeroing the counters makes the next import's summary report only its own receipts.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Uses the same two-pass scheme as the Emotiq Note parser, but with one pre-pass marker and no
    ''' fallback. It has a single "EURO" header type and one date layout, and takes the number from
    ''' "SCONTRINO FISCALE" lines and the code from "C.F." lines.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecMi310(ByVal file1 As String)
        Dim Riga As Integer = 0
        Dim PartitaIvaMicrelec As String
        Dim DataMicrelec As Date
        Dim NumeroScontrinoMicrelec As String
        Dim TotaleMicrelec As String
        Dim RicominciaScansioneMicrelec As String = "NO"
        PartitaIvaMicrelec = ""
        NumeroScontrinoMicrelec = ""
        DataMicrelec = Date.Today
        TotaleMicrelec = ""

        Dim iFileReader As New System.IO.StreamReader(file1)
        Dim riga1Marketing As String
        Dim SostituisciPartitaIvaMarketing As String = ""
        riga1Marketing = ""

        Dim iFileReader2 As New System.IO.StreamReader(file1)
        Dim riga2Marketing As String = ""

        Do
            riga2Marketing = iFileReader2.ReadLine()
            If riga2Marketing IsNot Nothing Then
                ' The first "####  PG " line gives the file-wide code: marker and spaces are
                ' removed and the last three characters are kept. If no such line exists, no
                ' receipt can be inserted.
                If riga2Marketing.Contains("####  PG ") Then
                    TotaleMicrelec = riga2Marketing.Replace("####  PG ", "").Replace(" ", "")
                    TotaleMicrelec = TotaleMicrelec.Substring(TotaleMicrelec.Length() - 3, 3)
                    Exit Do
                End If
            End If
        Loop While Not (riga2Marketing Is Nothing)
        iFileReader2.Close()

        Do
            riga1Marketing = iFileReader.ReadLine()
            If (riga1Marketing IsNot Nothing) Then
                Riga = Riga + 1
                If (RicominciaScansioneMicrelec = "SI") Then
                    ' SCANSIONE DEL DOCUMENTO FISCALE
                    If riga1Marketing.Contains("                            EURO") Then
                        RicominciaScansioneMicrelec = "SI"
                        PartitaIvaMicrelec = ""
                        NumeroScontrinoMicrelec = ""
                        SostituisciPartitaIvaMarketing = ""
                        DataLetta = 0
                    End If

                    ' **************************************************
                    ' SCANSIONE DEL TOTALE DELLO SCONTRINO
                    If riga1Marketing.Contains("TOTALE ") And Not (riga1Marketing.Contains("CASSA ")) Then
                        ' Same rule as the Emotiq parser: the text after the last space of a
                        ' non-CASSA TOTALE line, spaces removed.
                        SostituisciPartitaIvaMarketing = riga1Marketing _
                            .Substring(riga1Marketing.LastIndexOf(" "), riga1Marketing.Length() - riga1Marketing.LastIndexOf(" ")) _
                            .Replace(" ", "")
                    End If
                    ' **************************************************
                    If riga1Marketing.Contains(":") And riga1Marketing.Contains("-") And Not (riga1Marketing.Contains("AZZERAM")) And Not (riga1Marketing.Contains("SIGILLO")) And Not (riga1Marketing.Contains("INIZ.")) And Not (riga1Marketing.Contains("DATA")) Then
                        ' Unlike the Emotiq parser, no "SCONTR. N." is required, so any qualifying
                        ' line with ":" and "-" overwrites the date from offset 8; the last one
                        ' seen before the insert is used.
                        DataMicrelec = riga1Marketing.Substring(8, 10)
                        DataLetta = 1
                    End If
                    ' **************************************************
                    ' SCANSIONE DEL NUMERO DELLO SCONTRINO
                    If riga1Marketing.Contains("SCONTRINO FISCALE") Then
                        ' Six characters from offset 21, kept with any spaces.
                        NumeroScontrinoMicrelec = riga1Marketing.Substring(21, 6)
                    End If
                    ' **************************************************

                    ' SCANSIONE DEL CODICE FISCALE DELLO SCONTRINO
                    If riga1Marketing.Contains("C.F.") Then
                        ' Every "C.F." occurrence and all spaces are removed, leaving the rest of
                        ' the line as the fiscal code.
                        PartitaIvaMicrelec = riga1Marketing.Replace("C.F.", "").Replace(" ", "")
                    End If
                    ' **************************************************

                    If (NumeroScontrinoMicrelec <> "" And PartitaIvaMicrelec <> "" And TotaleMicrelec <> "" And SostituisciPartitaIvaMarketing <> "" And DataLetta <> 0) Then
                        ' The insert requires DataLetta, so a receipt whose date line never
                        ' appeared is dropped at the next header.
                        InserisciScontrinodaFile(PartitaIvaMicrelec.ToUpper(), NumeroScontrinoMicrelec, TotaleMicrelec, SostituisciPartitaIvaMarketing, DataMicrelec)
                        PartitaIvaMicrelec = ""
                        NumeroScontrinoMicrelec = ""
                        SostituisciPartitaIvaMarketing = ""
                        RicominciaScansioneMicrelec = "NO"
                        DataLetta = 0
                    End If
                Else
                    If (riga1Marketing.Contains("                            EURO")) Then
                        RicominciaScansioneMicrelec = "SI"
                    End If
                End If
            End If
        Loop While Not (riga1Marketing Is Nothing)
        iFileReader.Close()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox(
            "Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & _
             "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & _
            "Totale Scontrini Già Inseriti da Micrelec Mi310 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Single pass with no pre-pass: the three-character code comes from each receipt's own " R8 "
    ''' line. No date flag is required before inserting, and the fiscal code is passed without
    ''' upper-casing.
    ''' </summary>
    Private Sub CaricaFileDaMCTOverTouch(ByVal file1 As String)
        Dim Riga As Integer = 0
        ' Counts "EURO" headers met while a receipt was still being collected, which are receipts
        ' discarded incomplete; the summary reports them as receipts without a fiscal code.
        Dim ScontriniPrivieStessoCodice As Integer = 0
        Dim PartitaIvaCTT As String
        Dim DataCTT As Date
        Dim NumeroScontrinoCTT As String
        Dim TotaleCTT As String
        Dim RicominciaScansioneCTT As String = "NO"
        PartitaIvaCTT = ""
        NumeroScontrinoCTT = ""
        DataCTT = Date.Today
        TotaleCTT = ""

        Dim SostituisciPartitaIvaCTT As String = ""

        Dim iFileReader2 As New System.IO.StreamReader(file1)
        Dim riga4Marketing As String = ""

        Do
            riga4Marketing = iFileReader2.ReadLine()
            If riga4Marketing IsNot Nothing Then
                Riga = Riga + 1
                If (RicominciaScansioneCTT = "SI") Then
                    ' SCANSIONE DEL DOCUMENTO FISCALE
                    If riga4Marketing.Contains("                            EURO") Then
                        ' Unlike the other parsers, the per-receipt code is cleared here too,
                        ' because it is read per receipt.
                        PartitaIvaCTT = ""
                        NumeroScontrinoCTT = ""
                        TotaleCTT = ""
                        SostituisciPartitaIvaCTT = ""
                        ScontriniPrivieStessoCodice = ScontriniPrivieStessoCodice + 1
                        RicominciaScansioneCTT = "SI"
                    End If
                    ' **************************************************
                    ' SCANSIONE DEL TOTALE DELLO SCONTRINO
                    If riga4Marketing.Contains("TOTALE lmn") Then
                        ' The amount is the "TOTALE lmn" line with the marker and all spaces
                        ' removed.
                        SostituisciPartitaIvaCTT = riga4Marketing.Replace("TOTALE lmn", "").Replace(" ", "")
                    End If
                    ' **************************************************
                    If riga4Marketing.Contains("/") And riga4Marketing.Contains(":") And riga4Marketing.Contains("NR.") Then
                        ' The date is the first eight characters, converted implicitly, which
                        ' throws if the text does not parse. The number is what remains after
                        ' dropping 15 characters and removing "NR." and spaces; for example, a
                        ' tail of "NR. 0045" gives "0045".
                        DataCTT = riga4Marketing.Substring(0, 8)
                        NumeroScontrinoCTT = riga4Marketing.Remove(0, 15).Replace("NR.", "").Replace(" ", "")
                    End If
                    ' **************************************************
                    ' SCANSIONE DEL CODICE FISCALE DELLO SCONTRINO
                    If riga4Marketing.Contains("C.F.:") Then
                        PartitaIvaCTT = riga4Marketing.Replace("C.F.:", "").Replace(" ", "")
                    End If
                    ' **************************************************
                    If riga4Marketing.Contains(" R8 ") Then
                        ' Three characters from offset 22; a shorter line makes Substring throw.
                        TotaleCTT = riga4Marketing.Substring(22, 3)
                    End If
                    ' **************************************************
                    If NumeroScontrinoCTT <> "" And PartitaIvaCTT <> "" And TotaleCTT <> "" And SostituisciPartitaIvaCTT <> "" Then
                        InserisciScontrinodaFile(PartitaIvaCTT, NumeroScontrinoCTT, TotaleCTT, SostituisciPartitaIvaCTT, DataCTT)
                        PartitaIvaCTT = ""
                        NumeroScontrinoCTT = ""
                        TotaleCTT = ""
                        SostituisciPartitaIvaCTT = ""
                        RicominciaScansioneCTT = "NO"
                    End If
                Else
                    If (riga4Marketing.Contains("                            EURO")) Then
                        RicominciaScansioneCTT = "SI"
                    End If
                End If
            End If
        Loop While Not (riga4Marketing Is Nothing)
        iFileReader2.Close()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum

        Dim MesPS As String = ""
        ' The extra line is added to the summary only when at least one receipt was discarded.
        If (ScontriniPrivieStessoCodice > 0) Then MesPS = vbCrLf & vbCrLf & _
            "Scontrini privi di CF nel file " & ScontriniPrivieStessoCodice
        MsgBox(
            "Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & _
             "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & _
            "Totale Scontrini Già Inseriti da MCT Over Touch : " & ContatoreStoricoTempCassa & MesPS, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Reformats the whole file first, breaking lines before each known marker, and saves the
    ''' result to a work file under Application.StartupPath. It then scans that file, where a "C.F."
    ''' line both starts a receipt and supplies its fiscal code.
    ''' </summary>
    Private Sub CaricaFileDaHondaRCH(ByVal file1 As String)
        Dim riga1 As Integer = 0
        Dim PartitaIvaS As String
        Dim DataS As Date
        Dim NumeroScontrinoS As String
        Dim TotaleS As String
        Dim RicominciaScansione As String = "NO"
        PartitaIvaS = ""
        NumeroScontrinoS = ""
        DataS = Date.Today
        TotaleS = ""

        Dim RicominciaScontrinodaFile1 As String
        Dim RicominciaScontrinodaFile2 As String = ""
        Dim riga2 As String

        RicominciaScontrinodaFile1 = ""

        ' The work file must not pre-exist, because AppendAllText below appends instead of
        ' overwriting. The file is left in place after the scan and removed only by the next run.
        If (System.IO.File.Exists(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT") = True) Then System.IO.File.Delete(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT")
        Dim iFileReader3 As New System.IO.StreamReader(file1)
        Dim Contenitore As String = ""

        Dim ReBub As String = ""
        Dim ContatoreRighe As Integer = 0
        Contenitore = iFileReader3.ReadToEnd()
        ' Each Replace puts a marker at the start of its own line, so the Contains tests below see
        ' one field per line. "N." is split wherever it occurs, even inside other text.
        Contenitore = Contenitore.Replace("TOTALE lmn", vbCrLf + "TOTALE lmn")
        Contenitore = Contenitore.Replace("C.F. ", vbCrLf + "C.F. ")
        Contenitore = Contenitore.Replace("    ***", vbCrLf + "    ***")
        Contenitore = Contenitore.Replace("N.", vbCrLf + "N.")
        Contenitore = Contenitore.Replace("                    EURO", vbCrLf + "                    EURO")
        System.IO.File.AppendAllText(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT", Contenitore)

        ContatoreCassaTotale = 0
        Dim iFileReader4 As New System.IO.StreamReader(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT")
        Do
            riga2 = iFileReader4.ReadLine()
            If (riga2 IsNot Nothing) Then
                riga1 = riga1 + 1
                ' Wraps the counter back to zero when it comes within ten of ProgressBar1.Maximum.
                If ContatoreCassaTotale > ProgressBar1.Maximum - 10 Then ContatoreCassaTotale = 0
                If RicominciaScansione = "SI" Then

                    ' A new "C.F." line discards any partial receipt. The code check further down
                    ' then re-reads the fiscal code from this same line when it is longer than 23
                    ' characters.
                    If (riga2.Contains("C.F.")) Then
                        PartitaIvaS = ""
                        NumeroScontrinoS = ""
                        RicominciaScontrinodaFile2 = ""
                        RicominciaScontrinodaFile1 = ""
                    End If
                    If (riga2.Contains("TOTALE lmn")) Then
                        ' A non-numeric amount becomes "0" rather than empty, so a total line
                        ' always satisfies its part of the insert condition.
                        RicominciaScontrinodaFile1 = riga2.Replace("TOTALE lmn", "").Replace(" ", "")
                        If Not (IsNumeric(RicominciaScontrinodaFile1)) Then RicominciaScontrinodaFile1 = "0"
                    End If
                    If (riga2.Contains(":") And riga2.Contains("N.") And (riga2.Length > 23)) Then
                        ' Four characters from offset 3 give the number, and eight from offset 8
                        ' the date. If the date conversion throws, the number is cleared so the
                        ' receipt waits for another number line.
                        NumeroScontrinoS = riga2.Substring(3, 4)
                        Try
                            DataS = riga2.Substring(8, 8)
                        Catch ex As Exception
                            NumeroScontrinoS = ""
                        End Try

                    End If
                    If (riga2.Contains("C.F.") And (riga2.Length > 23)) Then
                        ' Sixteen characters from offset 5, the part right after "C.F." and one
                        ' character.
                        PartitaIvaS = riga2.Substring(5, 16)
                    End If

                    If (riga2.Contains("*** ") And (riga2.Length > 23)) Then
                        ' Three characters from offset 16 are kept only if numeric; otherwise the
                        ' receipt lacks its code and waits.
                        RicominciaScontrinodaFile2 = riga2.Substring(16, 3)
                        If Not IsNumeric(RicominciaScontrinodaFile2) Then RicominciaScontrinodaFile2 = ""
                        If RicominciaScontrinodaFile2.Length < 3 Then RicominciaScontrinodaFile2 = ""
                    End If

                    If NumeroScontrinoS <> "" And PartitaIvaS <> "" And RicominciaScontrinodaFile2 <> "" And RicominciaScontrinodaFile1 <> "" Then
                        ' Argument order matches the other parsers: the three-character code
                        ' third, the amount fourth.
                        InserisciScontrinodaFile(PartitaIvaS, NumeroScontrinoS, RicominciaScontrinodaFile2, RicominciaScontrinodaFile1, DataS)
                        PartitaIvaS = ""
                        NumeroScontrinoS = ""
                        RicominciaScontrinodaFile2 = ""
                        RicominciaScontrinodaFile1 = ""
                        ' Back to waiting: only a "C.F." line longer than 23 characters restarts
                        ' collection.
                        RicominciaScansione = "NO"
                    End If

                Else
                    If (riga2.Contains("C.F.") And (riga2.Length > 23)) Then
                        RicominciaScansione = "SI"
                        PartitaIvaS = riga2.Substring(5, 16)
                    End If
                End If
            End If
        Loop While Not (riga2 Is Nothing)
        iFileReader4.Close()
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox(
            "Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & _
             "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & _
            "Totale Scontrini Già Inseriti da Honda RCH : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub


    ''' <summary>
    ''' Loads a semicolon-separated export into Nettuna600Temp, one INSERT per qualifying row, using
    ''' the VB file-number I/O functions and the shared objConnection. Both the file and the
    ''' connection are closed in the Finally block, even when a row fails.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna600(ByVal percorsofile As String)

        Dim DataCTT As Date
        Dim NumeroFiscale As Integer
        Dim ValDA As String = ""
        Dim PartitaIvaCTT As String
        Dim ValDB As Integer
        Dim ValDC As String = ""
        Dim ValDD As Date
        PartitaIvaCTT = ""
        ValDB = 0
        ' Apre il file cui resituisce il percorso in esame
        NumeroFiscale = FreeFile()
        FileOpen(NumeroFiscale, percorsofile, OpenMode.Input)
        Try
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Do Until EOF(NumeroFiscale)

            Dim LineaDelFile As String = LineInput(NumeroFiscale).ToString
            ' carica il file della lista e converte in array
            Dim array_temp As String() = LineaDelFile.Split(";"c)

            ' The length test must stay first. The AndAlso operands after it index up to field 6
            ' and are evaluated only once the length test passed. Rows with fewer than
            ' seven fields, or with non-numeric fields 0, 1 or 6 such as headings, are skipped.
            If array_temp.GetLength(0) > 6 AndAlso IsNumeric(array_temp(1)) AndAlso IsNumeric(array_temp(0)) AndAlso IsNumeric(array_temp(6)) Then


                ' Keeps the last three characters of field 0, for example "000123" gives "123". A
                ' numeric field 0 shorter than three characters makes Substring throw, which ends
                ' the load through the Finally block.
                ValDA = array_temp(0).ToString.Substring(array_temp(0).Length - 3, 3)
                ' The price is stored as quoted text, with a dot turned into a comma, for example
                ' "12.50" gives "12,50".
                ValDC = array_temp(1).Replace(".", ",")
                ' Field 2 is not read. Fields 4 and 5 are converted implicitly to Date and field 6
                ' to Integer, and these conversions throw on text that does not parse.
                PartitaIvaCTT = array_temp(3)
                DataCTT = array_temp(4)
                ValDD = array_temp(5)
                ValDB = array_temp(6)

                ' The date is written as a #month/day/year# literal regardless of culture. The
                ' time field uses its default string form, and the only "?" is bound positionally
                ' to the single parameter added next.
                Dim scrive As String = "INSERT INTO Nettuna600Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & ValDA & "','" & ValDC & "',?,#" & DataCTT.Month & "/" & DataCTT.Day & "/" & DataCTT.Year & "#,#" & ValDD & "#," & ValDB & ")"
                Dim comando As New OleDb.OleDbCommand(scrive, objConnection)
                comando.Parameters.AddWithValue("@CodiceFiscale", PartitaIvaCTT)
                ' ExecuteScalar runs the INSERT; the value assigned to dataadapter is not used
                ' afterwards.
                Dim dataadapter As OleDb.OleDbDataAdapter = comando.ExecuteScalar()
            End If
        Loop
        Finally

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        FileClose(NumeroFiscale)
        End Try

    End Sub

    ''' <summary>
    ''' Same row rules and statement shape as the Nettuna600 loader, but writes to Nettuna3000Temp.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna3000(ByVal percorsofile As String)

        Dim DataCTT As Date
        Dim NumeroFiscale As Integer
        Dim ValDA As String = ""
        Dim PartitaIvaCTT As String
        Dim ValDB As Integer
        Dim ValDC As String = ""
        Dim ValDD As Date
        PartitaIvaCTT = ""
        ValDB = 0
        ' Apre il file cui resituisce il percorso in esame
        NumeroFiscale = FreeFile()
        FileOpen(NumeroFiscale, percorsofile, OpenMode.Input)
        Try
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Do Until EOF(NumeroFiscale)

            Dim LineaDelFile As String = LineInput(NumeroFiscale).ToString
            ' carica il file della lista e converte in array
            Dim array_temp As String() = LineaDelFile.Split(";"c)

            ' AndAlso short-circuits, so the field-count test protects the index 6 access that
            ' follows.
            If array_temp.GetLength(0) > 6 AndAlso IsNumeric(array_temp(1)) AndAlso IsNumeric(array_temp(0)) AndAlso IsNumeric(array_temp(6)) Then


                ValDA = array_temp(0).ToString.Substring(array_temp(0).Length - 3, 3)
                ValDC = array_temp(1).Replace(".", ",")
                PartitaIvaCTT = array_temp(3)
                DataCTT = array_temp(4)
                ValDD = array_temp(5)
                ValDB = array_temp(6)

                ' Same #month/day/year# date literal and positional "?" for the fiscal code as the
                ' other loaders.
                Dim scrive As String = "INSERT INTO Nettuna3000Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & ValDA & "','" & ValDC & "',?,#" & DataCTT.Month & "/" & DataCTT.Day & "/" & DataCTT.Year & "#,#" & ValDD & "#," & ValDB & ")"
                Dim comando As New OleDb.OleDbCommand(scrive, objConnection)
                comando.Parameters.AddWithValue("@CodiceFiscale", PartitaIvaCTT)
                Dim dataadapter As OleDb.OleDbDataAdapter = comando.ExecuteScalar()
            End If
        Loop
        Finally

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        FileClose(NumeroFiscale)
        End Try

    End Sub

    ''' <summary>
    ''' Same row rules and statement shape as the Nettuna600 loader, but writes to Nettuna7000Temp.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna7000(ByVal percorsofile As String)

        Dim DataCTT As Date
        Dim NumeroFiscale As Integer
        Dim ValDA As String = ""
        Dim PartitaIvaCTT As String
        Dim ValDB As Integer
        Dim ValDC As String = ""
        Dim ValDD As Date
        PartitaIvaCTT = ""
        ValDB = 0
        ' Apre il file cui resituisce il percorso in esame
        NumeroFiscale = FreeFile()
        FileOpen(NumeroFiscale, percorsofile, OpenMode.Input)
        Try
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Do Until EOF(NumeroFiscale)

            Dim LineaDelFile As String = LineInput(NumeroFiscale).ToString
            ' carica il file della lista e converte in array
            Dim array_temp As String() = LineaDelFile.Split(";"c)

            ' Rows failing the field-count or numeric tests, such as headings, are skipped without
            ' error.
            If array_temp.GetLength(0) > 6 AndAlso IsNumeric(array_temp(1)) AndAlso IsNumeric(array_temp(0)) AndAlso IsNumeric(array_temp(6)) Then


                ValDA = array_temp(0).ToString.Substring(array_temp(0).Length - 3, 3)
                ValDC = array_temp(1).Replace(".", ",")
                PartitaIvaCTT = array_temp(3)
                DataCTT = array_temp(4)
                ValDD = array_temp(5)
                ValDB = array_temp(6)

                ' Field 0's last three characters, the comma-converted price and field 6 are
                ' concatenated into the statement; only the fiscal code travels as a parameter.
                Dim scrive As String = "INSERT INTO Nettuna7000Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & ValDA & "','" & ValDC & "',?,#" & DataCTT.Month & "/" & DataCTT.Day & "/" & DataCTT.Year & "#,#" & ValDD & "#," & ValDB & ")"
                Dim comando As New OleDb.OleDbCommand(scrive, objConnection)
                comando.Parameters.AddWithValue("@CodiceFiscale", PartitaIvaCTT)
                Dim dataadapter As OleDb.OleDbDataAdapter = comando.ExecuteScalar()
            End If
        Loop
        Finally

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        FileClose(NumeroFiscale)
        End Try

    End Sub

End Class
