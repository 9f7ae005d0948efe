' Runs a Windows Forms window for building a Sistema TS expense record against a Jet (Access)
' database whose file path is read from Principale.TextBox5. CaricaDatiProprietario loads the
' owner's credentials and codes from the newest SistemaTSdati row and the optional company details
' from DatiFatture into form fields, and closes the form when SistemaTSdati is empty. The edit
' handlers for card code, receipt number, till number, document date and separate payment date set
' per-field change flags while PrimaApertura is 1, recolour required boxes, and call
' VisualScontrino and VisualXML so both previews follow every edit. ModificheNonSalvate reads
' those flags so a grid click can ask before discarding edits, and controlloCODFISC validates the
' check character of a 16-character fiscal code.
Imports System.Data.OleDb
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Partial Public Class SistemaTSGestione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form object is created, from the path in
    ''' Principale.TextBox5 at that moment; changing that text box later does not affect this form's
    ''' connection. Each method opens it only if closed and closes it before returning on its normal
    ''' paths.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    'DATI DEL SISTEMA
    Dim UsernameP As String
    ''' <summary>
    ''' Filled by CaricaDatiProprietario from columns 6 to 8 of the newest SistemaTSdati row.
    ''' </summary>
    Dim PasswordP As String
    Dim PinCodeP As String

    'DATI SOCIETA
    Dim CodRegione As String
    ''' <summary>
    ''' Filled from columns 3 to 5 of the newest SistemaTSdati row.
    ''' </summary>
    Dim CodASL As String
    Dim CodSSA As String

    'DATI PROPRIETARIO
    Dim CodFiscP As String
    ''' <summary>
    ''' Owner fiscal code and VAT number come from columns 1 and 2 of SistemaTSdati. RagSociale
    ''' starts empty so it stays "" rather than Nothing when DatiFatture has no rows or an empty
    ''' column 1.
    ''' </summary>
    Dim PivaP As String
    Dim RagSociale As String = ""


    ''' <summary>
    ''' Company address fields are copied from DatiFatture only when the matching column is
    ''' non-empty, so an empty column leaves the previous value (Nothing on first load) in place.
    ''' </summary>
    Dim Indirizzo As String
    Dim Nciv As String
    Dim CAP As String
    Dim Comune As String
    Dim Provincia As String

    Dim Telefono As String
    Dim RegMinSanITCA As String

    ''' <summary>
    ''' Change tracking is active only while this equals 1; every handler that sets a Variazione
    ''' flag checks it first, so edits made while it is 0 are not counted as unsaved.
    ''' </summary>
    Dim PrimaApertura As Integer

    ''' <summary>
    ''' One flag per editable area, each set to 1 by its handler; ModificheNonSalvate treats any
    ''' flag equal to 1 as unsaved work.
    ''' </summary>
    Dim VariazioneTesseraSanitaria As Integer
    Dim VariazioneNumScontrino As Integer
    Dim VariazioneNumCassa As Integer
    Dim VariazioneData As Integer
    Dim VariazionePagant As Integer

    ''' <summary>
    ''' Input controls wired to the handlers below: TextBox20 holds the card code, TextBox21 the
    ''' till number, TextBox23 the receipt number, DateTimePicker1 the document date,
    ''' DateTimePicker2 the payment date and CheckBox9 the separate-payment option.
    ''' </summary>
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Reads owner data first and company data second; the second part runs only when at least one
    ''' SistemaTSdati row exists, because the empty case closes the form and exits.
    ''' </summary>
    Private Sub CaricaDatiProprietario()
        'Restituisce i Dati del Proprietario dal Database

        On Error GoTo Err_Hand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Ricavo il numero dei Sistemi TS nella tabella SistemaTSdati
        Dim strSQL As String = "SELECT count(*) FROM SistemaTSdati"
        Dim cmd As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objDataReader As OleDbDataReader = cmd.ExecuteReader()
        ' count(*) always yields exactly one row, so a single Read is enough before taking column
        ' 0.
        objDataReader.Read()
        Dim NumeroSistemiTS As Integer = objDataReader(0)
        objDataReader.Close()

        ' No owner row: the connection is closed before the modal prompt, and the form closes
        ' whatever the answer. The data-entry form is opened only when the user says Yes and
        ' Principale.TextBoxiAccount holds "0".
        If NumeroSistemiTS = 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If MsgBox("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS." & Chr(13) & Chr(10) & "Si vuole inserirli adesso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Principale.TextBoxiAccount.Text = "0" Then
                    ' Closing SistemaTSdati before setting MdiParent and showing it makes it
                    ' appear as a child of Principale even if it was already open.
                    SistemaTSdati.Close()
                    SistemaTSdati.MdiParent = Principale
                    SistemaTSdati.Show()
                End If
            End If
            Me.Close()
            Exit Sub
        Else
            ' Ordering by ID descending and reading once picks the row with the highest ID, so
            ' when several rows exist only the newest one is used.
            strSQL = "SELECT * FROM SistemaTSdati Order By ID Desc"
            Dim cmd1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim objDataReader1 As OleDbDataReader = cmd1.ExecuteReader()
            objDataReader1.Read()

            ' Columns are read by position (1 to 8), so this code depends on the column order of
            ' SistemaTSdati; column 0 is skipped.
            CodFiscP = objDataReader1(1).ToString
            PivaP = objDataReader1(2).ToString
            CodRegione = objDataReader1(3).ToString
            CodASL = objDataReader1(4).ToString
            CodSSA = objDataReader1(5).ToString
            UsernameP = objDataReader1(6).ToString
            PasswordP = objDataReader1(7).ToString
            PinCodeP = objDataReader1(8).ToString
            objDataReader1.Close()
        End If

        'Ricavo il numero delle Fatture nella tabella DatiFatture
        strSQL = "SELECT count(*) FROM DatiFatture"
        Dim cmd2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objDataReader2 As OleDbDataReader = cmd2.ExecuteReader()
        objDataReader2.Read()
        Dim NumeroFatture As Integer = objDataReader2(0)
        objDataReader2.Close()

        ' Company data is optional: with no DatiFatture rows the user is only informed and loading
        ' continues, since the fields are not needed for transmission.
        If NumeroFatture = 0 Then
            'SENZA DATI  SOCIETARI
            MsgBox("I dati socetari non sono stati inseriti." & Chr(13) & Chr(10) & "Non compariranno nello scontrino ma non sono necessari per la trasmissione al Sistema TS.", MsgBoxStyle.Information)
        Else
            ' No ORDER BY and a single Read, so only the first row the provider returns is used.
            strSQL = "SELECT * FROM DatiFatture"
            Dim cmd3 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim objDataReader3 As OleDbDataReader = cmd3.ExecuteReader()
            objDataReader3.Read()

            If objDataReader3(1).ToString <> "" Then
                RagSociale = objDataReader3(1).ToString

            End If


            If objDataReader3(2).ToString <> "" Then
                Indirizzo = objDataReader3(2).ToString

            End If


            If objDataReader3(3).ToString <> "" Then
                Nciv = objDataReader3(3).ToString

            End If


            If objDataReader3(4).ToString <> "" Then
                CAP = objDataReader3(4).ToString

            End If


            ' Comune comes from column 13 while the neighbouring address fields come from columns
            ' 2 to 4, and Provincia from column 12, so positions here must match the DatiFatture
            ' layout exactly.
            If objDataReader3(13).ToString <> "" Then
                Comune = objDataReader3(13).ToString

            End If


            If objDataReader3(9).ToString <> "" Then
                RegMinSanITCA = objDataReader3(9).ToString

            End If


            If objDataReader3(11).ToString <> "" Then
                Telefono = objDataReader3(11).ToString

            End If


            If objDataReader3(12).ToString <> "" Then
                Provincia = objDataReader3(12).ToString

            End If
            objDataReader3.Close()
        End If

        ' On success execution falls through into Err_Hand with Err.Number 0, so the handler block
        ' does nothing on the normal path.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Err_Hand:
        ' Any runtime error in the method jumps here: the user sees the error number and form
        ' name, and a line is appended to Error.log in the application folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are written without zero padding, so 7 minutes past 9 is
            ' logged as "9:7".
            Dim stringa As String() = {Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10)}
            ' AppendAllText creates Error.log when it does not exist, so the first logged error
            ' starts the file.
            File.AppendAllText(filename, String.Concat(stringa))
        Else

        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as any of the five change flags equals 1; only the value 1 counts, so a
    ''' flag holding any other number is treated as saved.
    ''' </summary>
    Function ModificheNonSalvate() As Boolean
        'AVVISO SE CI SONO ELEMENTI MODIFICATI CHE NON SONO STATI SALVATI

        If VariazioneTesseraSanitaria = 1 Then
            Return True
        End If

        If VariazioneNumScontrino = 1 Then
            Return True
        End If

        If VariazioneNumCassa = 1 Then
            Return True
        End If

        If VariazioneData = 1 Then
            Return True
        End If

        If VariazionePagant = 1 Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Receipt number: marks the change, paints the box red when empty as a required-field cue, and
    ''' refreshes both previews after every keystroke.
    ''' </summary>
    Private Sub TextBox23_TextChanged(sender As Object, e As EventArgs) Handles TextBox23.TextChanged
        If PrimaApertura = 1 Then
            VariazioneNumScontrino = 1
        End If

        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    ''' <summary>
    ''' Till number: any text IsNumeric rejects is cleared entirely, so typing "12a" empties the
    ''' field instead of removing only the "a".
    ''' </summary>
    Private Sub TextBox21_TextChanged(sender As Object, e As EventArgs) Handles TextBox21.TextChanged
        If PrimaApertura = 1 Then
            VariazioneNumCassa = 1
        End If

        If Not IsNumeric(TextBox21.Text) Then
            ' Clearing the text re-raises TextChanged, so a nested pass of this handler runs with
            ' empty text and paints the box red before this outer pass continues.
            TextBox21.Text = ""
        End If

        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    ''' <summary>
    ''' Character code 13 is the Enter key, so pressing Enter in the card box starts the same input
    ''' dialog as Button6.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        If Asc(e.KeyChar) = 13 Then
            InserisciTesseraSanitaria()
        End If
    End Sub

    ''' <summary>
    ''' Only records the change; the previews are refreshed by InserisciTesseraSanitaria after it
    ''' has trimmed and checked the code.
    ''' </summary>
    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged
        If PrimaApertura = 1 Then
            VariazioneTesseraSanitaria = 1
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        InserisciTesseraSanitaria()
    End Sub

    ''' <summary>
    ''' Asks for the card code through an InputBox and leaves TextBox20 holding either exactly 16
    ''' characters or nothing.
    ''' </summary>
    Private Sub InserisciTesseraSanitaria()
        ' A document must already be selected (TextBox6 non-empty) before a card can be attached.
        If TextBox6.Text = "" Then
            MsgBox("Prima di poter inserire una Tessera Sanitaria è necessario aver selezionato un Documento.", MsgBoxStyle.Information)
            Return
        End If

        Dim message, title, defaultValue As String
        Dim varValue As String

        message = "Strisciare la Tessera Sanitaria:"   ' Set prompt.

        title = "Sistema Tessera Sanitaria"   ' Set title.

        defaultValue = ""        ' Set default value.
        varValue = InputBox(message, title, defaultValue)
        ' Cancel and an empty entry both return "", so either one leaves the current card code
        ' unchanged.
        If varValue = "" Then
            Return
        End If

        TextBox20.Text = varValue

        ' A longer read is cut to its first 16 characters; for example a 20-character swipe keeps
        ' characters 1 to 16 and drops the rest.
        If TextBox20.Text.Length > 16 Then
            TextBox20.Text = TextBox20.Text.Substring(0, 16)
        End If

        ' After truncation any value under 16 characters is discarded, so a 10-character entry
        ' clears the box.
        If TextBox20.Text.Length < 16 Then
            TextBox20.Text = ""
        End If

        If TextBox20.Text.Length = 16 Then
            ' A failed check only warns: the 16-character value stays in TextBox20 and is still
            ' used by the previews.
            If controlloCODFISC(TextBox20.Text) = False Then
                MsgBox("Attenzione! Il Codice Fiscale non risulta corretto.", MsgBoxStyle.Exclamation)
            End If
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    ''' <summary>
    ''' Computes the fiscal-code check character and compares it with the 16th character. The caller
    ''' must pass at least 16 characters, because Chars and indexing up to position 15 throw on a
    ''' shorter string. It has no declared return type, so it returns Object holding a Boolean.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String)
        Dim i As Integer
        Dim Somma As Integer = 0
        Dim SommaP As Integer = 0
        Dim Totale As Integer = 0
        Dim Resto As Integer = 0

        ' Zero-based indexes 1, 3 to 13 are the 2nd, 4th to 14th characters. Digits add their own
        ' value and letters add 0 for A up to 25 for Z. Any character not listed, such as a
        ' lowercase letter, adds nothing.
        For i = 1 To 13 Step 2
            Select Case stringa.Chars(i)
                Case "0"
                    Somma = Somma + 0
                Case "1"
                    Somma = Somma + 1
                Case "2"
                    Somma = Somma + 2
                Case "3"
                    Somma = Somma + 3
                Case "4"
                    Somma = Somma + 4
                Case "5"
                    Somma = Somma + 5
                Case "6"
                    Somma = Somma + 6
                Case "7"
                    Somma = Somma + 7
                Case "8"
                    Somma = Somma + 8
                Case "9"
                    Somma = Somma + 9
                Case "A"
                    Somma = Somma + 0
                Case "B"
                    Somma = Somma + 1
                Case "C"
                    Somma = Somma + 2
                Case "D"
                    Somma = Somma + 3
                Case "E"
                    Somma = Somma + 4
                Case "F"
                    Somma = Somma + 5
                Case "G"
                    Somma = Somma + 6
                Case "H"
                    Somma = Somma + 7
                Case "I"
                    Somma = Somma + 8
                Case "J"
                    Somma = Somma + 9
                Case "K"
                    Somma = Somma + 10
                Case "L"
                    Somma = Somma + 11
                Case "M"
                    Somma = Somma + 12
                Case "N"
                    Somma = Somma + 13
                Case "O"
                    Somma = Somma + 14
                Case "P"
                    Somma = Somma + 15
                Case "Q"
                    Somma = Somma + 16
                Case "R"
                    Somma = Somma + 17
                Case "S"
                    Somma = Somma + 18
                Case "T"
                    Somma = Somma + 19
                Case "U"
                    Somma = Somma + 20
                Case "V"
                    Somma = Somma + 21
                Case "W"
                    Somma = Somma + 22
                Case "X"
                    Somma = Somma + 23
                Case "Y"
                    Somma = Somma + 24
                Case "Z"
                    Somma = Somma + 25
            End Select


        Next

        ' Zero-based indexes 0, 2 to 14 are the 1st, 3rd to 15th characters, weighted by the
        ' second table below. Digit 0 and letter A share a weight, as do 1 and B, and so on up to
        ' 9 and J.
        For j = 0 To 14 Step 2
            Select Case stringa.Chars(j)
                Case "0"
                    SommaP = SommaP + 1
                Case "1"
                    SommaP = SommaP + 0
                Case "2"
                    SommaP = SommaP + 5
                Case "3"
                    SommaP = SommaP + 7
                Case "4"
                    SommaP = SommaP + 9
                Case "5"
                    SommaP = SommaP + 13
                Case "6"
                    SommaP = SommaP + 15
                Case "7"
                    SommaP = SommaP + 17
                Case "8"
                    SommaP = SommaP + 19
                Case "9"
                    SommaP = SommaP + 21
                Case "A"
                    SommaP = SommaP + 1
                Case "B"
                    SommaP = SommaP + 0
                Case "C"
                    SommaP = SommaP + 5
                Case "D"
                    SommaP = SommaP + 7
                Case "E"
                    SommaP = SommaP + 9
                Case "F"
                    SommaP = SommaP + 13
                Case "G"
                    SommaP = SommaP + 15
                Case "H"
                    SommaP = SommaP + 17
                Case "I"
                    SommaP = SommaP + 19
                Case "J"
                    SommaP = SommaP + 21
                Case "K"
                    SommaP = SommaP + 2
                Case "L"
                    SommaP = SommaP + 4
                Case "M"
                    SommaP = SommaP + 18
                Case "N"
                    SommaP = SommaP + 20
                Case "O"
                    SommaP = SommaP + 11
                Case "P"
                    SommaP = SommaP + 3
                Case "Q"
                    SommaP = SommaP + 6
                Case "R"
                    SommaP = SommaP + 8
                Case "S"
                    SommaP = SommaP + 12
                Case "T"
                    SommaP = SommaP + 14
                Case "U"
                    SommaP = SommaP + 16
                Case "V"
                    SommaP = SommaP + 10
                Case "W"
                    SommaP = SommaP + 22
                Case "X"
                    SommaP = SommaP + 25
                Case "Y"
                    SommaP = SommaP + 24
                Case "Z"
                    SommaP = SommaP + 23
            End Select

        Next
        Totale = Somma + SommaP
        ' DivRem puts Totale mod 26 into Resto, which is always 0 to 25. For example Totale 27
        ' gives Resto 1, so the 16th character must be "B".
        Math.DivRem(Totale, 26, Resto)
        ' Each remainder maps to a letter, 0 to A through 25 to Z, and the result is True only
        ' when the 16th character equals that letter in uppercase.
        Select Case Resto

            Case 0
                If stringa(15) = "A" Then
                    Return True
                Else
                    Return False
                End If

            Case 1
                If stringa(15) = "B" Then
                    Return True
                Else
                    Return False
                End If

            Case 2
                If stringa(15) = "C" Then
                    Return True
                Else
                    Return False
                End If

            Case 3
                If stringa(15) = "D" Then
                    Return True
                Else
                    Return False
                End If

            Case 4
                If stringa(15) = "E" Then
                    Return True
                Else
                    Return False
                End If

            Case 5
                If stringa(15) = "F" Then
                    Return True
                Else
                    Return False
                End If

            Case 6
                If stringa(15) = "G" Then
                    Return True
                Else
                    Return False
                End If

            Case 7
                If stringa(15) = "H" Then
                    Return True
                Else
                    Return False
                End If

            Case 8
                If stringa(15) = "I" Then
                    Return True
                Else
                    Return False
                End If

            Case 9
                If stringa(15) = "J" Then
                    Return True
                Else
                    Return False
                End If

            Case 10
                If stringa(15) = "K" Then
                    Return True
                Else
                    Return False
                End If

            Case 11
                If stringa(15) = "L" Then
                    Return True
                Else
                    Return False
                End If

            Case 12
                If stringa(15) = "M" Then
                    Return True
                Else
                    Return False
                End If

            Case 13
                If stringa(15) = "N" Then
                    Return True
                Else
                    Return False
                End If

            Case 14
                If stringa(15) = "O" Then
                    Return True
                Else
                    Return False
                End If

            Case 15
                If stringa(15) = "P" Then
                    Return True
                Else
                    Return False
                End If

            Case 16
                If stringa(15) = "Q" Then
                    Return True
                Else
                    Return False
                End If

            Case 17
                If stringa(15) = "R" Then
                    Return True
                Else
                    Return False
                End If

            Case 18
                If stringa(15) = "S" Then
                    Return True
                Else
                    Return False
                End If

            Case 19
                If stringa(15) = "T" Then
                    Return True
                Else
                    Return False
                End If

            Case 20
                If stringa(15) = "U" Then
                    Return True
                Else
                    Return False
                End If

            Case 21
                If stringa(15) = "V" Then
                    Return True
                Else
                    Return False
                End If

            Case 22
                If stringa(15) = "W" Then
                    Return True
                Else
                    Return False
                End If

            Case 23
                If stringa(15) = "X" Then
                    Return True
                Else
                    Return False
                End If

            Case 24
                If stringa(15) = "Y" Then
                    Return True
                Else
                    Return False
                End If

            Case 25
                If stringa(15) = "Z" Then
                    Return True
                Else
                    Return False
                End If

        End Select
        ' Never reached, since Resto is always between 0 and 25 and every one of those values
        ' returns above.
        Return False
    End Function


    ''' <summary>
    ''' Shows a fixed list of expense type codes with their descriptions so the user can pick the
    ''' right code; it reads and changes no state.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        'TABELLA DELLE TIPOLOGIE DI SPESA PER DETRAZIONI SISTEMA TS

        Dim Avviso As String = ""

        Avviso = "Il Campo assume i seguenti valori:" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "FC = Farmaco, anche omeopatico" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "FV = Farmaco per uso veterinario" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "SP = Prestazioni Sanitarie" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "AD = Acquisto o affitto di dispositivo medico CE" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "CT = Cure Termali" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "PI = Protesica e integrativa" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso = Avviso & "AA = Altre spese" & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        MsgBox(Avviso, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub

    ''' <summary>
    ''' A future document date only triggers a warning; the value is kept and the previews are
    ''' refreshed.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Value > Date.Today Then
            MsgBox("Attenzione!!! La data inserita è superiore alla data odierna!!!", MsgBoxStyle.Exclamation)
        End If
        VisualScontrino()
        VisualXML()
    End Sub

    Private Sub NumericUpDown2_MouseClick(sender As Object, e As MouseEventArgs) Handles NumericUpDown2.MouseClick
        ' Selects the first N characters of the control's text, where N is the length of the
        ' string Principale.ControlloDecimali returns for the current value.
        NumericUpDown2.Select(0, Principale.ControlloDecimali(NumericUpDown2.Value).Length)
    End Sub

    Private Sub NumericUpDown1_MouseClick(sender As Object, e As MouseEventArgs) Handles NumericUpDown1.MouseClick
        NumericUpDown1.Select(0, Principale.ControlloDecimali(NumericUpDown1.Value).Length)
    End Sub

    ''' <summary>
    ''' A second handler on the same ValueChanged event, so both this one and the warning handler
    ''' above run on every date change and the previews are rebuilt by each.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged_1(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        If PrimaApertura = 1 Then
            VariazioneData = 1
        End If

        'IMPOST0 LA DATA DI PAGAMENTO IN BASE ALLA SCELTA LEGATA ALLA DATA DEL DOCUMENTO
        DateTimePicker2.Value = DateTimePicker1.Value

        VisualScontrino()
        VisualXML()
    End Sub

    ''' <summary>
    ''' Checked shows DateTimePicker2 for a separate payment date; unchecked hides it and copies the
    ''' document date into it, so a single date is used.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            'DATA PAGAMENTO DOCUMENTO
            DateTimePicker2.Visible = True
        Else
            'C'E' UNICA DATA
            DateTimePicker2.Visible = False
            DateTimePicker2.Value = DateTimePicker1.Value
        End If


        'PER TENERE TRACCIA DELLE MODIFICHE NON SALVATE
        If PrimaApertura = 1 Then
            VariazionePagant = 1
        End If

        'PER LA VISUALIZZAZIONE DELLO SCONTRINO
        VisualScontrino()
        VisualXML()
    End Sub

    ''' <summary>
    ''' When ModificheNonSalvate reports pending edits, answering No keeps the current record and
    ''' skips loading the clicked row; otherwise SelezionaDaLista loads it and both previews are
    ''' rebuilt.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        'AVVISO SE CI SONO DELLE MODIFICHE
        If ModificheNonSalvate() = True Then
            If MsgBox("Alcune modifiche non sono state salvate e andranno perse. Procedere ugualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        SelezionaDaLista()
        'PER LA VISUALIZZAZIONE DELLO SCONTRINO
        VisualScontrino()
        VisualXML()
    End Sub

End Class
