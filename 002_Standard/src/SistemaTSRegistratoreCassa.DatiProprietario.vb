' Loads the owner's registration data and latest invoice-header data from an Access database
' through the Jet OLE DB provider into form fields, checks that a chosen receipt export file
' contains the marker strings expected for the selected register type, and parses such files line
' by line into receipts. Each parser runs a small state machine over the lines, collects a
' customer code, receipt number, register serial and total, and hands each complete set to
' InserisciScontrinodaFile. Button22_Click must set the VerificaS01 to VerificaS05 markers before
' VerificaFile reads them. Each database method opens objConnection when it is closed and closes
' it again, and the counter fields are shown in a summary message by each parser and then reset to
' zero.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built once by the field initializer, so the database path is taken from Principale.TextBox5
    ''' when this form instance is created; later edits to that text box do not change this
    ''' connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Owner fields, filled by RiempiDatiPropietario from columns 1 to 8 of the newest
    ''' SistemaTSdati row.
    ''' </summary>
    Dim UsernameP As String
    Dim PasswordP As String
    Dim PinCodeP As String
    Dim CodRegione As String
    Dim CodASL As String
    Dim CodSSA As String
    Dim CodFiscP As String
    Dim PivaP As String
    ''' <summary>
    ''' Only RagSociale starts as ""; the other address fields below stay Nothing until a non-empty
    ''' DatiFatture value arrives, and keep their old value when a later value is empty.
    ''' </summary>
    Dim RagSociale As String = ""
    Dim Indirizzo As String
    Dim Nciv As String
    Dim CAP As String
    Dim Comune As String
    Dim Provincia As String
    Dim Telefono As String
    Dim RegMinSanITCA As String
    ''' <summary>
    ''' Read by the parsers' summary message and set back to zero after it; ContatoreCassaTotale is
    ''' also zeroed there.
    ''' </summary>
    Dim ContatoreInseriti As Integer
    Dim ContatoreStoricoListaVendite As Integer
    Dim ContatoreStoricoTempCassa As Integer
    Dim ContatoreCassaTotale As Integer
    ''' <summary>
    ''' Marker strings chosen in Button22_Click from the radio buttons and the file extension;
    ''' VerificaFile accepts a file only if it contains every one of the five.
    ''' </summary>
    Dim VerificaS01 As String
    Dim VerificaS02 As String
    Dim VerificaS03 As String
    Dim VerificaS04 As String
    Dim VerificaS05 As String
    ''' <summary>
    ''' Set together with the markers in Button22_Click.
    ''' </summary>
    Dim StringadiControllo As String
    ''' <summary>
    ''' Written only by VerificaFile when RadioButton21 is checked: True if the file contains
    ''' "MATR.", False otherwise.
    ''' </summary>
    Dim a700SD As Boolean

    ''' <summary>
    ''' Counts SistemaTSdati rows; with none it asks the user to enter them first, otherwise
    ''' RiempiDatiPropietario loads the newest row. Any runtime error jumps to Err_Handler, which
    ''' shows a message and appends a line to Error.log.
    ''' </summary>
    Private Sub CaricaDatiProprietario()
        On Error GoTo Err_Handler

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQL As String
        SQL = "SELECT count(*) FROM SistemaTSdati"
        Dim myCommand As New System.Data.OleDb.OleDbCommand(SQL, objConnection)
        ' Executes the Sql Query and reads the result
        Dim myReader As System.Data.OleDb.OleDbDataReader
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        Dim ContatoreP As Integer
        ' count(*) is converted implicitly to Integer; an empty table gives 0, not an empty
        ' result.
        ContatoreP = myReader.Item(0)
        myReader.Close()

        ' Closed here because RiempiDatiPropietario, which otherwise closes it, is not called on
        ' this path.
        If ContatoreP = 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS.")
            If Principale.TextBoxiAccount.Text = "0" Then
                ' The owner-data form opens only when TextBoxiAccount reads "0". Closing it
                ' first makes it show again as a child of Principale.
                SistemaTSdati.Close()
                SistemaTSdati.MdiParent = Principale
                SistemaTSdati.Show()
            End If
        Else

            ' This requires at least one row, because RiempiDatiPropietario reads the first row
            ' without checking whether Read succeeded; the count above guarantees that row exists.
            RiempiDatiPropietario()
        End If

' Normal completion also falls through to this label; Err.Number is then 0, so nothing is shown or
' logged.
Err_Handler:
        ' Error-handling routine.
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Percorso As String


            Percorso = Application.StartupPath & "\" & "Error.log"

            ' Day, month, hour and minute are written without zero padding, so a time of 9:07 is
            ' logged as "Ora:9:7".
            File.AppendAllText(Percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Reads the newest row (highest ID) of SistemaTSdati, then, if DatiFatture has rows, the
    ''' newest DatiFatture row. Columns are read by position, so changing the column order of either
    ''' table shifts every value.
    ''' </summary>
    Private Sub RiempiDatiPropietario()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SQL As String
        SQL = "SELECT * FROM SistemaTSdati Order By ID Desc"
        Dim myCommand As New System.Data.OleDb.OleDbCommand(SQL, objConnection)
        ' Executes the Sql Query and reads the result
        Dim myReader As System.Data.OleDb.OleDbDataReader
        myReader = myCommand.ExecuteReader()
        myReader.Read()

        ' Column 0 is skipped. ToString turns a DBNull value into "".
        CodFiscP = myReader.Item(1).ToString
        PivaP = myReader.Item(2).ToString
        CodRegione = myReader.Item(3).ToString
        CodASL = myReader.Item(4).ToString
        CodSSA = myReader.Item(5).ToString
        UsernameP = myReader.Item(6).ToString
        PasswordP = myReader.Item(7).ToString
        PinCodeP = myReader.Item(8).ToString
        myReader.Close()
        Dim ContatoreF As Integer
        ' The count is taken first so that the second reader is opened only when a row exists;
        ' reading Item on an empty result would throw.
        SQL = "SELECT count(*) FROM DatiFatture"
        Dim myCommand3 As New System.Data.OleDb.OleDbCommand(SQL, objConnection)
        ' Executes the Sql Query and reads the result
        Dim myReader3 As System.Data.OleDb.OleDbDataReader
        myReader3 = myCommand3.ExecuteReader()
        myReader3.Read()
        ContatoreF = myReader3.Item(0)
        myReader3.Close()

        If ContatoreF > 0 Then
            SQL = "SELECT * FROM DatiFatture Order By ID Desc"
            Dim myCommand2 As New System.Data.OleDb.OleDbCommand(SQL, objConnection)
            ' Executes the Sql Query and reads the result
            Dim myReader2 As System.Data.OleDb.OleDbDataReader
            myReader2 = myCommand2.ExecuteReader()
            myReader2.Read()

            ' Each field is overwritten only by a non-empty value, so an empty column keeps
            ' whatever the field held before this call.
            If myReader2.Item(1).ToString <> "" Then
                RagSociale = myReader2.Item(1).ToString
            End If
            If myReader2.Item(2).ToString <> "" Then
                Indirizzo = myReader2.Item(2).ToString
            End If
            If myReader2.Item(3).ToString <> "" Then
                Nciv = myReader2.Item(3).ToString
            End If
            If myReader2.Item(4).ToString <> "" Then
                CAP = myReader2.Item(4).ToString
            End If
            If myReader2.Item(5).ToString <> "" Then
                Comune = myReader2.Item(5).ToString
            End If
            If myReader2.Item(6).ToString <> "" Then
                RegMinSanITCA = myReader2.Item(6).ToString
            End If
            If myReader2.Item(7).ToString <> "" Then
                Telefono = myReader2.Item(7).ToString
            End If
            If myReader2.Item(8).ToString <> "" Then
                Provincia = myReader2.Item(8).ToString
            End If

            myReader2.Close()

        End If

        ' The connection is left closed for the next caller, which reopens it when needed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a receipt export file, chooses the five marker strings from the register
    ''' radio buttons and the file extension, then reports whether VerificaFile accepts the file.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        ' The progress bar is reset before each new file choice.
        ProgressBar1.Value = 0

        If RadioButton20.Checked = True Then
            ' The filter is set only here; with another register selected, the dialog keeps
            ' whatever filter it already had.
            OpenFileDialog3.Filter = "All Files (*.*)|*.*"
        End If

        OpenFileDialog3.ShowDialog()
        ' A cancelled dialog or a name that does not exist clears TextBox50, and no markers are
        ' chosen.
        If File.Exists(OpenFileDialog3.FileName) Then
            TextBox50.Text = OpenFileDialog3.FileName
            ' The last four characters are compared in lowercase, so "C:\dati\giornale.TXT" gives
            ' ".txt" and matches.
            If (RadioButton32.Checked Or RadioButton40.Checked) And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                VerificaS01 = "t_fiscale"
                VerificaS02 = "N.SCONTR.FISCALE"
                VerificaS03 = ":"
                VerificaS04 = "TOTALE EURO"
                VerificaS05 = "CASSA"
                StringadiControllo = "TOTALE EURO"
            End If
            If RadioButton48.Checked And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                ' The literal is converted to a Date using the current culture, so its day and
                ' month order depends on regional settings. After that fixed cutoff, the first set
                ' of markers is used; otherwise the older set is used.
                If Date.Compare(DateTime.Today, "01/02/2020") > 0 Then
                    VerificaS01 = "DOCUMENTO COMMERCIALE"
                    VerificaS02 = "TOTALE COMPLESSIVO"
                    VerificaS03 = "DOCUMENTO NUMERO"
                    VerificaS04 = "C.F. Cliente"
                    VerificaS05 = "t_fiscale"
                    StringadiControllo = "t_fiscale"
                Else
                    VerificaS01 = "t_fiscale"
                    VerificaS02 = "NUMERO SCONTRINO FISCALE"
                    VerificaS03 = ":"
                    VerificaS04 = "TOTALE EURO"
                    VerificaS05 = "CASSA"
                    StringadiControllo = "TOTALE EURO"
                End If
            End If
            ' This check runs last, but it cannot clash with the .txt branches because a file has
            ' only one extension.
            If (RadioButton32.Checked Or RadioButton40.Checked Or RadioButton48.Checked) And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                VerificaS01 = "Matricola"
                VerificaS02 = "Descrizione"
                VerificaS03 = "Prezzo"
                VerificaS04 = "Num.Scontrino"
                VerificaS05 = "Data"
                StringadiControllo = ":"
            End If

            ' If no branch above matched, the markers keep their values from an earlier selection.
            ' On first use they are Nothing, so Contains throws inside VerificaFile, which shows
            ' the exception and returns False.
            If VerificaFile(TextBox50.Text) = False Then
                MsgBox("File non conforme al formato.", MsgBoxStyle.Exclamation)
                TextBox50.Text = ""
            Else
                MsgBox("File conforme al formato.", MsgBoxStyle.Information)
            End If
        Else
            TextBox50.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole file into one string and returns True only if every required marker is
    ''' present. With RadioButton21 checked and "MATR." present, a fixed marker list is used instead
    ''' of VerificaS01 to VerificaS05.
    ''' </summary>
    Private Function VerificaFile(ByVal Percorso As String) As Boolean
        Try
            Dim oContenutoFile As String
            oContenutoFile = File.ReadAllText(Percorso)
            If RadioButton21.Checked = True Then
                If oContenutoFile.Contains("MATR.") Then
                    a700SD = True
                    If Not oContenutoFile.Contains("MATR.") Then
                        Return (False)
                    End If
                    ' Contains is ordinal and case-sensitive, so the run of spaces before EURO
                    ' must match the file exactly.
                    If Not oContenutoFile.Contains("                  EURO") Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains("C.F.") Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains("TOTALE EURO") Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains("N.SCONTR.FISC") Then
                        Return (False)
                    End If
                Else
                    a700SD = False
                    ' The first missing marker ends the check with False; the order of the checks
                    ' does not change the result.
                    If Not oContenutoFile.Contains(VerificaS01) Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains(VerificaS02) Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains(VerificaS03) Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains(VerificaS04) Then
                        Return (False)
                    End If
                    If Not oContenutoFile.Contains(VerificaS05) Then
                        Return (False)
                    End If
                End If
            Else
                ' Every register except the RadioButton21 one uses the five markers chosen in
                ' Button22_Click.
                If Not oContenutoFile.Contains(VerificaS01) Then
                    Return (False)
                End If
                If Not oContenutoFile.Contains(VerificaS02) Then
                    Return (False)
                End If
                If Not oContenutoFile.Contains(VerificaS03) Then
                    Return (False)
                End If
                If Not oContenutoFile.Contains(VerificaS04) Then
                    Return (False)
                End If
                If Not oContenutoFile.Contains(VerificaS05) Then
                    Return (False)
                End If
            End If

            Return (True)
        Catch ex As Exception
            MsgBox(ex.ToString, vbCritical)
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Parses a text journal as a state machine. With VerMF at "NO", it waits for a line containing
    ''' "EURO". With "SI", it collects the total, the receipt number and date, the C.F. and the
    ''' serial, inserts once all four are set, then clears them and returns to "NO".
    ''' </summary>
    Private Sub CaricaFileDaSmartyEPM(ByVal file As String)
        Dim Contscontrini As Integer
        Dim VerRiga As String
        Dim VerMF As String
        Dim DataS As Date
        Dim oScontrino As String
        VerMF = "NO"
        VerRiga = ""
        oScontrino = ""
        DataS = Date.Today
        Dim Matricola As String = ""
        Dim StringaTotaleCassa As String = ""
        Contscontrini = 0
        Dim objReader As New StreamReader(file)
        Try
        Dim sLine As String = ""

        Do
            sLine = objReader.ReadLine()
            If Not sLine Is Nothing Then
                ' Counts lines read, not receipts; the count is not used in the summary.
                Contscontrini += 1
                If VerMF = "SI" Then
                    If sLine.Contains("TOTALE EURO") Then
                        ' "TOTALE EURO      15,30" becomes "15,30": the label and all spaces are
                        ' removed, and the decimal comma is kept as text.
                        StringaTotaleCassa = sLine.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If sLine.Contains("-") And sLine.Contains("SC.N.") Then
                        ' Fixed columns: four characters from position 20 are the receipt number,
                        ' and the first eight characters are converted to a Date under the current
                        ' culture. A shorter line throws, and the exception leaves the method
                        ' after Finally closes the reader.
                        oScontrino = sLine.Substring(20, 4)
                        DataS = sLine.Substring(0, 8)
                    End If
                    If sLine.Contains("C.F.") Then
                        ' Sixteen characters from position 8 of the C.F. line.
                        VerRiga = sLine.Substring(8, 16)
                    End If
                    If sLine.Contains("     SM ") Then
                        Matricola = sLine.Substring(13, 3)

                    End If

                    ' When the number, total and serial are set but no C.F. has been seen, the
                    ' receipt is dropped. Because this check runs before the insert, a C.F. that
                    ' appears after the other three values is never used.
                    If Matricola <> "" And oScontrino <> "" And StringaTotaleCassa <> "" And VerRiga = "" Then
                        VerRiga = ""
                        oScontrino = ""
                        Matricola = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                    If oScontrino <> "" And VerRiga <> "" And Matricola <> "" And StringaTotaleCassa <> "" Then
                        InserisciScontrinodaFile(VerRiga, oScontrino, Matricola, StringaTotaleCassa, DataS)
                        VerRiga = ""
                        oScontrino = ""
                        Matricola = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                Else
                    ' Any line containing "EURO" opens a receipt, including a "TOTALE EURO" line
                    ' met while in the "NO" state.
                    If sLine.Contains("EURO") Then
                        VerMF = "SI"
                    End If
                End If
            End If
        Loop Until sLine Is Nothing
        Finally
        ' The reader is closed even when parsing throws; in that case the summary and the counter
        ' reset below are skipped.
        objReader.Close()
        End Try
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Smarty EPM : " & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        ' Timer3 is stopped only after a file has been parsed completely.
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Same state machine as the parser above, with three differences. A receipt opens only on a
    ''' line with a run of spaces before "EURO". The C.F. is the line with its label and spaces
    ''' removed. The serial comes from the first "     ZR " line and is never cleared, so that one
    ''' serial is used for every receipt in the file.
    ''' </summary>
    Private Sub CaricaFileDaEditEPM(ByVal file1 As String)
        Dim Contscontrini As Integer
        Dim VerRiga As String
        Dim VerMF As String
        Dim DataS As Date
        Dim oScontrino As String
        VerMF = "NO"
        VerRiga = ""
        oScontrino = ""
        DataS = Date.Today
        Dim Matricola As String = ""
        Dim StringaTotaleCassa As String = ""
        Contscontrini = 0
        Dim objReader As New StreamReader(file1)
        Dim sLine As String = ""

        Do
            sLine = objReader.ReadLine()
            If Not sLine Is Nothing Then
                Contscontrini += 1
                If VerMF = "SI" Then
                    If sLine.Contains("TOTALE EURO") Then
                        StringaTotaleCassa = sLine.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If sLine.Contains("-") And sLine.Contains("SC.N.") Then
                        oScontrino = sLine.Substring(20, 4)
                        DataS = sLine.Substring(0, 8)
                    End If
                    If sLine.Contains("C.F.") Then
                        ' "C.F.  ABC123" becomes "ABC123"; spaces inside the code are removed as
                        ' well.
                        VerRiga = sLine.Replace("C.F.", "").Replace(" ", "")
                    End If
                    If sLine.Contains("     ZR ") And Matricola = "" Then
                        ' "     ZR 12 345" becomes "12345" after the marker and spaces are
                        ' removed, and the last three characters give "345". A value shorter than
                        ' three characters would throw.
                        Matricola = sLine.Replace("     ZR ", "").Replace(" ", "")
                        Matricola = Matricola.Substring(Matricola.Length - 3, 3)
                    End If

                    ' Matricola is kept across receipts, so only the per-receipt fields are
                    ' cleared when a receipt is dropped.
                    If Matricola <> "" And oScontrino <> "" And StringaTotaleCassa <> "" And VerRiga = "" Then
                        VerRiga = ""
                        oScontrino = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                    If oScontrino <> "" And VerRiga <> "" And Matricola <> "" And StringaTotaleCassa <> "" Then
                        InserisciScontrinodaFile(VerRiga, oScontrino, Matricola, StringaTotaleCassa, DataS)
                        VerRiga = ""
                        oScontrino = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                Else
                    If sLine.Contains("                    EURO") Then
                        VerMF = "SI"
                    End If
                End If
            End If
        Loop Until sLine Is Nothing
        objReader.Close()
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Edit EPM : " & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Here Data holds the receipt number as text and oData holds the receipt date. The flag y
    ''' turns to 1 once a date line is seen in the current receipt, and both the drop rule and the
    ''' insert require it. A receipt opens on a spaced "EURO" line or on "DOCUMENTO COMMERCIALE".
    ''' </summary>
    Private Sub CaricaFileDaMicrelecEdoplus(ByVal file1 As String)
        Dim Contscontrini As Integer
        Dim VerRiga As String
        Dim VerMF As String
        Dim oData As Date
        Dim Data As String
        VerMF = "NO"
        VerRiga = ""
        Data = ""
        oData = Date.Today
        Dim Matricola As String = ""
        Dim StringaTotaleCassa As String
        Contscontrini = 0
        Dim objReader As New StreamReader(file1)
        Try
        Dim sLine As String = ""
        Dim y As Integer
        StringaTotaleCassa = ""
        y = 0
        Do
            sLine = objReader.ReadLine()
            If Not sLine Is Nothing Then
                Contscontrini += 1
                If VerMF = "SI" Then
                    ' Matches "TOTALE" followed by two spaces, but not lines containing "GRAN".
                    ' Example: "TOTALE      ?12,50" loses the label, "?" and spaces to give
                    ' "12,50"; a leading non-digit symbol left after that is removed by the next
                    ' step.
                    If sLine.Contains("TOTALE  ") And Not sLine.Contains("GRAN") Then
                        StringaTotaleCassa = sLine.Replace("TOTALE  ", "").Replace("?", "").Replace(" ", "").Replace("COMPLESSIVO", "")
                        If (Not IsNumeric(StringaTotaleCassa.ToString.Chars(0))) Then
                            StringaTotaleCassa = StringaTotaleCassa.Substring(1, StringaTotaleCassa.Length - 1)
                        End If

                    End If
                    If sLine.Contains("SCONTRINO FISCALE N.") Then
                        ' Both receipt-number layouts write the same variable at different
                        ' offsets; if both appear, the later line wins.
                        Data = sLine.Substring(26, 6)

                    End If
                    If sLine.Contains("    DOCUMENTO N.") Then
                        Data = sLine.Substring(22, 6)

                    End If
                    ' A date line has eight spaces, "/" and ":", and no "INIZ.". The eight-space
                    ' runs are removed, then CDate parses the first ten characters under the
                    ' current culture, e.g. "dd/mm/yyyy".
                    If sLine.Contains("        ") And sLine.Contains("/") And sLine.Contains(":") And Not sLine.Contains("INIZ.") Then
                        oData = CDate(sLine.Replace("        ", "").Substring(0, 10))
                        y = 1
                    End If
                    ' Both customer-code labels write VerRiga, and the later one seen in the
                    ' receipt wins.
                    If sLine.Contains("C.F.-P.IVA: ") Then
                        VerRiga = sLine.Replace("C.F.-P.IVA: ", "").Replace(" ", "")
                    End If
                    If sLine.Contains("C.F. CLIENTE") Then
                        VerRiga = sLine.Replace("C.F. CLIENTE", "").Replace(" ", "")
                    End If
                    ' The serial is taken once per file. It starts at position 21 when "##" is
                    ' followed by two spaces, otherwise at position 20.
                    If sLine.Contains(" ## ") And Matricola = "" Then
                        If sLine.Contains("##  ") Then
                            Matricola = sLine.Substring(21, 3)
                        Else
                            Matricola = sLine.Substring(20, 3)
                        End If
                    End If
                    ' A receipt without a customer code is dropped only after its date has been
                    ' seen. y is not reset here, but the next opening line sets it back to 0.
                    If Matricola <> "" And Data <> "" And StringaTotaleCassa <> "" And VerRiga = "" And y <> 0 Then
                        VerRiga = ""
                        Data = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                    If Data <> "" And VerRiga <> "" And Matricola <> "" And StringaTotaleCassa <> "" And y <> 0 Then
                        InserisciScontrinodaFile(VerRiga, Data, Matricola, StringaTotaleCassa, oData)
                        VerRiga = ""
                        Data = ""
                        StringaTotaleCassa = ""
                        y = 0
                        VerMF = "NO"
                    End If
                Else
                    If sLine.Contains("                           EURO") Or sLine.Contains("DOCUMENTO COMMERCIALE") Then
                        VerMF = "SI"
                        y = 0
                    End If
                End If
            End If
        Loop Until sLine Is Nothing
        Finally
        objReader.Close()
        End Try
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da -microlec Edoplus : " & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Same state machine again. The receipt number comes from the "SC.FISC." line, and the
    ''' customer code from either a "C.F." line or a line starting with an asterisk and spaces,
    ''' whichever comes later. The serial comes from the first "     ST " line and is kept for the
    ''' whole file.
    ''' </summary>
    Private Sub CaricaFileDaSmartyTop(ByVal file1 As String)
        Dim Contscontrini As Integer
        Dim VerRiga As String
        Dim VerMF As String
        Dim DataS As Date
        Dim oScontrino As String
        VerMF = "NO"
        VerRiga = ""
        oScontrino = ""
        DataS = Date.Today
        Dim Matricola As String = ""
        Dim StringaTotaleCassa As String
        Contscontrini = 0
        Dim objReader As New StreamReader(file1)
        Dim sLine As String = ""
        StringaTotaleCassa = ""
        Do
            sLine = objReader.ReadLine()
            If Not sLine Is Nothing Then
                Contscontrini += 1
                If VerMF = "SI" Then
                    If sLine.Contains("TOTALE EURO") Then
                        StringaTotaleCassa = sLine.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If sLine.Contains("-") And sLine.Contains("SC.FISC.") Then
                        Try
                            ' Six characters from position 26 are tried first. If the line ends
                            ' before position 32, Substring throws and five characters are taken
                            ' instead; a line that is still too short throws out of the method.
                            oScontrino = sLine.Substring(26, 6)
                        Catch ex As Exception
                            oScontrino = sLine.Substring(26, 5)
                        End Try
                        DataS = sLine.Substring(0, 8)
                    End If
                    If sLine.Contains("C.F.") Then
                        VerRiga = sLine.Replace("C.F.", "").Replace(" ", "")
                    End If
                    If sLine.Contains("*              ") Then
                        ' Sixteen characters after the leading asterisk.
                        VerRiga = sLine.Substring(1, 16)
                    End If
                    If sLine.Contains("     ST ") And Matricola = "" Then
                        Matricola = sLine.Replace("     ST ", "").Replace(" ", "")
                        Matricola = Matricola.Substring(Matricola.Length - 3, 3)
                    End If
                    If Matricola <> "" And oScontrino <> "" And StringaTotaleCassa <> "" And VerRiga = "" Then
                        VerRiga = ""
                        oScontrino = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                    If oScontrino <> "" And VerRiga <> "" And Matricola <> "" And StringaTotaleCassa <> "" Then
                        InserisciScontrinodaFile(VerRiga, oScontrino, Matricola, StringaTotaleCassa, DataS)
                        VerRiga = ""
                        oScontrino = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                Else
                    If sLine.Contains("                    EURO") Then
                        VerMF = "SI"
                    End If
                End If
            End If
        Loop Until sLine Is Nothing
        objReader.Close()
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Smarty Top : " & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub


    ''' <summary>
    ''' Unlike the other parsers, it has no drop rule. Any further "EURO" line while collecting
    ''' clears all four fields, so an incomplete receipt is discarded when the next one opens. The
    ''' serial is reset for each receipt, and Finally also closes objConnection.
    ''' </summary>
    Private Sub CaricaFileDaRCH(ByVal file1 As String)
        Dim Contscontrini As Integer
        Dim VerRiga As String
        Dim VerMF As String
        Dim DataS As Date
        Dim oScontrino As String
        VerMF = "NO"
        VerRiga = ""
        oScontrino = ""
        DataS = Date.Today
        Dim Matricola As String = ""
        Dim StringaTotaleCassa As String = ""
        Contscontrini = 0
        Dim objReader As New StreamReader(file1)
        Try
        Dim sLine As String = ""

        Do
            sLine = objReader.ReadLine()
            If Not sLine Is Nothing Then
                Contscontrini += 1
                If VerMF = "SI" Then
                    ' The clear runs before the other checks, so a value found on this same line
                    ' is still kept.
                    If sLine.Contains("EURO") Then
                        VerRiga = ""
                        oScontrino = ""
                        Matricola = ""
                        StringaTotaleCassa = ""
                    End If
                    If sLine.Contains("TOTALE lmn") Then
                        StringaTotaleCassa = sLine.Replace("TOTALE lmn", "").Replace(" ", "")
                    End If
                    ' Four characters from position 3 are the receipt number, and ten characters
                    ' from position 9 are converted to a Date under the current culture.
                    If sLine.Contains(":") And sLine.Contains("NR.") Then
                        oScontrino = sLine.Substring(3, 4)
                        DataS = sLine.Substring(9, 10)
                    End If
                    If sLine.Contains("C.F.") Then
                        ' Sixteen characters from position 5 of the C.F. line.
                        VerRiga = sLine.Substring(5, 16)
                    End If
                    If sLine.Contains("***") Then
                        Matricola = sLine.Substring(16, 3)
                    End If
                    If oScontrino <> "" And VerRiga <> "" And Matricola <> "" And StringaTotaleCassa <> "" Then
                        InserisciScontrinodaFile(VerRiga, oScontrino, Matricola, StringaTotaleCassa, DataS)
                        VerRiga = ""
                        oScontrino = ""
                        Matricola = ""
                        StringaTotaleCassa = ""
                        VerMF = "NO"
                    End If
                Else
                    If sLine.Contains("EURO") Then
                        VerMF = "SI"
                    End If
                End If
            End If
        Loop Until sLine Is Nothing
        Finally
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
        ' Set from ProgressBar1.Maximum, then zeroed with the other counters right after the
        ' summary.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da RCH : " & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

End Class
