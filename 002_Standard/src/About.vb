' Shows an About window that reads licence and installation data from the local Access database
' and fills its text boxes with version, licence or trial-countdown text. Load counts
' AnagraficaDip rows into RinnovoAttivo and then calls controllalicenza. That method reads the
' licence row from DatiSoftware and either writes the licensed text itself, adding the ReData
' expiry when renewals exist, or passes control to demo. ReData and demo reuse the shared
' connection that controllalicenza leaves open, so they only work when called from there. Shown
' then adjusts the texts from controls on Principale, and each error handler writes a line to
' Error.log.
Imports System.Data.OleDb
Imports System.IO
Public Class About
    ''' <summary>
    ''' One connection is shared by every method in the form. Load opens and closes it, and
    ''' controllalicenza opens it again and leaves it open for ReData and demo.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb" & ";Persist Security Info=False")
    ''' <summary>
    ''' Holds the AnagraficaDip row count set in Load; any nonzero value changes the licence text in
    ''' controllalicenza and shows LinkLabel2 in Shown.
    ''' </summary>
    Dim RinnovoAttivo As Integer = 0
    Dim SitoWeb As String = "www.vendor.example"
    ''' <summary>
    ''' Field initializers run when this form instance is created, so these three phone numbers hold
    ''' Principale's text at that moment and do not follow later edits.
    ''' </summary>
    Dim Ncell = Principale.TextBox2.Text.ToString
    Dim Ntel = Principale.TextBox3.Text.ToString
    Dim NtelTEC = Principale.TextBoxTelTec.Text.ToString

    Dim objDataSet As DataSet
    Dim objDataView As DataView
    Dim objCurrencyManager As CurrencyManager

    ''' <summary>
    ''' Trial length in days; demo subtracts the days elapsed since installation from it.
    ''' </summary>
    Dim GiorniDemo As Integer = 90
   
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' If Process.Start throws, execution jumps to gestore. On success it also falls through to
        ' gestore, where Err.Number is 0, so nothing is shown or logged.
        On Error GoTo gestore

        System.Diagnostics.Process.Start(SitoWeb)

gestore:


        If Err.Number Then

            ' Notifica errore dell'utente del programma.

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString _
                   & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            '------------------ Scrittura errore su file di log ----------------------------

            Dim myFile As String = Application.StartupPath & "\Error.log"

            ' The log record is built from eighteen pieces. Hour and minute are not zero-padded,
            ' so 9:05 is written as 9:5.
            Dim ErrString(17) As String

            ErrString(0) = Date.Now.Day.ToString
            ErrString(1) = "/"
            ErrString(2) = Date.Now.Month.ToString
            ErrString(3) = "/"
            ErrString(4) = Date.Now.Year.ToString
            ErrString(5) = " Ora:"
            ErrString(6) = Date.Now.Hour
            ErrString(7) = ":"
            ErrString(8) = Date.Now.Minute
            ErrString(9) = " - Error Number: "
            ErrString(10) = Err.Number
            ErrString(11) = " Line:"
            ErrString(12) = Err.Erl
            ErrString(13) = " in Form "
            ErrString(14) = Me.Name.ToString
            ErrString(15) = " - Descrizione Tecnica: "
            ErrString(16) = Err.Description
            ErrString(17) = vbCrLf

            ' AppendAllText creates Error.log in the program folder if it is missing. The trailing
            ' vbCrLf keeps one record per line.
            File.AppendAllText(myFile, String.Concat(ErrString))

            '--------------------------------------------------------------------------------

        Else

        End If

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Load has no error handler, so a failed open or query raises straight out of the event.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '----------------------------------------------------------------------------------

        Dim cs As Object, cr As OleDbDataReader

        '---verifica se ci sono rinnovi attivi
        cs = ("SELECT count(*) FROM AnagraficaDip")

        Dim cmd2 As New OleDb.OleDbCommand(cs, objConnection)


        cr = cmd2.ExecuteReader()
        cr.Read()

        ' count(*) always returns one row; the count is converted to Integer, and any nonzero
        ' count marks renewals as active.
        RinnovoAttivo = cr(0)

        cr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' This call must come after the count, because controllalicenza branches on RinnovoAttivo.
        ' It reopens the connection that was just closed.
        controllalicenza()

        LinkLabel1.Focus()


    End Sub

    Private Sub controllalicenza()

        On Error GoTo gestore

        Dim cmd As New OleDb.OleDbCommand
        Dim DR As OleDbDataReader
        Dim LaVersione As String

        Dim sq1 As String

        ' Opening a connection that is already open throws. This works here because Load closed it
        ' just before.
        objConnection.Open()


        cmd.Connection = objConnection

        ' The row with ID 0 is read by column position: column 0 selects the branch, and columns 1
        ' and 2 are appended to the licence text.
        sq1 = "SELECT Licenza,CodiceHD,Sblocco FROM DatiSoftware WHERE ID=0"

        cmd = New OleDb.OleDbCommand(sq1, objConnection)

        DR = cmd.ExecuteReader()

        ' The result of Read is not checked. If no row exists, DR(0) throws and control goes to
        ' gestore.
        DR.Read()

        LaVersione = Principale.NumeroVersione.ToString

        If RinnovoAttivo = 0 Then  'non ci sono rinnovi attivi

            If DR(0) = -2 Then

                ' The plus adds 6 numerically to the characters at positions 1 to 3, so the
                ' version string needs at least seven characters. For example, "1012345" gives
                ' "012", then 18, and the line reads "Versione 18.3.45".
                TextBox2.Text = "Versione " & 6 + LaVersione.ToString.Substring(1, 3) & "." & LaVersione.ToString.Substring(4, 1) & "." & LaVersione.ToString.Substring(5, 2) & " " & vbCrLf & "Licenza d'uso valida solo su questo computer " & DR(1).ToString & "970086 Licenza:" & DR(2).ToString

                TextBox3.Text = ""
            End If


        Else           'ci sono rinnovi attivi

            If DR(0) = -2 Then   'NO demo

                TextBox2.Text = "Versione " & 6 + LaVersione.ToString.Substring(1, 3) & "." & LaVersione.ToString.Substring(4, 1) & "." & LaVersione.ToString.Substring(5, 2) & " " & vbCrLf & "Licenza d'uso valida solo su questo computer " & DR(1).ToString & "970086 Licenza:" & DR(2).ToString

                ' ReData runs a second query on the same connection, which is still open at this
                ' point.
                TextBox3.Text = "Prodotto autorizzato fino al " & ReData()
                End If   'demo
        End If 'rinnovi

        ' Together with the test below, every licence value other than -2 leads to demo; -1 and
        ' unexpected values are handled the same way.
        If DR(0) = -1 Then  'DEMO
            demo()
        End If

        If DR(0) <> -2 And DR(0) <> -1 Then
            demo()
        End If

        '----------------- End --------------------------------------------------

        DR.Close()

gestore:


        ' This is the same message and log record as the link handler. The Err.Number test is what
        ' keeps a successful run silent after falling through.
        If Err.Number Then

            ' Notifica errore dell'utente del programma.

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString _
                   & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            '------------------ Scrittura errore su file di log ----------------------------

            Dim myFile As String = Application.StartupPath & "\Error.log"

            Dim ErrString(17) As String

            ErrString(0) = Date.Now.Day.ToString
            ErrString(1) = "/"
            ErrString(2) = Date.Now.Month.ToString
            ErrString(3) = "/"
            ErrString(4) = Date.Now.Year.ToString
            ErrString(5) = " Ora:"
            ErrString(6) = Date.Now.Hour
            ErrString(7) = ":"
            ErrString(8) = Date.Now.Minute
            ErrString(9) = " - Error Number: "
            ErrString(10) = Err.Number
            ErrString(11) = " Line:"
            ErrString(12) = Err.Erl
            ErrString(13) = " in Form "
            ErrString(14) = Me.Name.ToString
            ErrString(15) = " - Descrizione Tecnica: "
            ErrString(16) = Err.Description
            ErrString(17) = vbCrLf

            File.AppendAllText(myFile, String.Concat(ErrString))

            '--------------------------------------------------------------------------------

        Else

        End If
        '----------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Reads Valore1 from the Statistica row with the highest ID, turns the two-letter codes into
    ''' digits and hyphens, and then reorders the characters into a slashed string. It has no
    ''' handler of its own, so a failure surfaces in controllalicenza's handler.
    ''' </summary>
    Function ReData() 'Function Calcola Data in Formula

        Dim sqlv 'Dichiarazione della Stringa

        Dim DR As OleDb.OleDbCommand   'Dichiarazione dei comandi
        Dim DV As OleDbDataReader  'Dichiarazione dei reader

        Dim Valore1 As String

        Dim AAver As String = ""
        Dim LLver As String = ""
        Dim J As String = ""
        Dim K As String = ""
        Dim KK As String = ""
        Dim C1 As String = "VO"
        Dim C2 As String = "SA"
        Dim C3 As String = "DU"
        Dim C4 As String = "KI"
        Dim C5 As String = "JE"
        Dim C6 As String = "LO"
        Dim C7 As String = "ZA"
        Dim C8 As String = "RU"
        Dim C9 As String = "CI"
        Dim C10 As String = "NY"
        Dim C11 As String = "HX"

        sqlv = ("SELECT Valore1 FROM Statistica Order by ID DESC")

        DR = New OleDb.OleDbCommand(sqlv, objConnection)

        DV = DR.ExecuteReader()

        ' If Statistica is empty, DV(0) throws.
        DV.Read()

        Valore1 = DV(0).ToString
        DV.Close()

        Valore1 = Replace(Valore1, C1, "0") 'sostituisce VO con 0
        Valore1 = Replace(Valore1, C2, "1") 'sostituisce SA con 1
        Valore1 = Replace(Valore1, C3, "2") 'sostituisce DU con 2
        Valore1 = Replace(Valore1, C4, "3") 'sostituisce KI con 3
        Valore1 = Replace(Valore1, C5, "4") 'sostituisce JE con 4
        Valore1 = Replace(Valore1, C6, "5") 'sostituisce LO con 5
        Valore1 = Replace(Valore1, C7, "6") 'sostituisce ZA con 6
        Valore1 = Replace(Valore1, C8, "7") 'sostituisce RU con 7
        Valore1 = Replace(Valore1, C9, "8") 'sostituisce CI con 8
        Valore1 = Replace(Valore1, C10, "9") 'sostituisce NY con 9
        Valore1 = Replace(Valore1, C11, "-") 'sostituisce HX con -

        ' Index 0 is skipped and indexes 1 to 8 are picked in a fixed order, so the replaced
        ' string needs at least nine characters.
        AAver = AAver & Valore1(1).ToString
        AAver = AAver & Valore1(6).ToString
        AAver = AAver & Valore1(7).ToString
        AAver = AAver & Valore1(4).ToString
        AAver = AAver & Valore1(2).ToString
        AAver = AAver & Valore1(5).ToString
        AAver = AAver & Valore1(3).ToString
        AAver = AAver & Valore1(8).ToString


        ' Worked example: a replaced string "x12345678" gives AAver "16742538", so J is "16", K is
        ' "74" and KK is "2538", and the result is "16/74/2538".
        J = J & AAver(0).ToString
        J = J & AAver(1).ToString
        K = K & AAver(2).ToString
        K = K & AAver(3).ToString
        KK = KK & AAver(4).ToString & AAver(5).ToString & AAver(6).ToString & AAver(7).ToString

        'Esito Data ok
        Dim EsitoData As String
        EsitoData = J & "/" & K & "/" & KK

        Return EsitoData

    End Function

    'Gestione delle funzioni
    Private Sub demo()
        On Error GoTo gestore

        ' Only the connection is assigned on cmd; the queries below use cmdz and cmd2.
        Dim cmd As New OleDb.OleDbCommand, cmd2 As OleDb.OleDbCommand
        Dim Y As OleDbDataReader
        Dim Valore1 As Object
        Dim dataa As Date, sqly, sqln As String

        cmd.Connection = objConnection

        sqln = ("SELECT NumeroV FROM TABNumeroV WHERE ID=0")

        Dim cmdz As New OleDb.OleDbCommand(sqln, objConnection)

        Dim drz As OleDb.OleDbDataReader

        ' No Open is done here. demo relies on the connection that controllalicenza already
        ' opened.
        drz = cmdz.ExecuteReader()
        drz.Read()

        ' The NumeroV value is formatted below the same way as LaVersione in controllalicenza.
        Valore1 = drz(0)

        drz.Close()


        ' There is no WHERE clause, so the install date comes from whichever row the reader
        ' returns first, converted to Date on assignment.
        sqly = ("SELECT DataInstall FROM DatiSoftware")

        cmd2 = New OleDb.OleDbCommand(sqly, objConnection)

        Y = cmd2.ExecuteReader()
        Y.Read()

        dataa = Y(0)

        Y.Close()

        'Calcolo Numero giorni Demo

        Dim T1 As Date = Date.Now.Date

        Dim T2 As Date = dataa

        Dim T3 As TimeSpan

        ' T1 is today at midnight. If DataInstall carries a time, Days truncates toward zero; for
        ' example, an install at 15:00 yesterday gives a 9-hour span and 0 days.
        T3 = T1.Subtract(T2)  'differenza in giorni tra data da install e data odierna


        ' Days remaining are GiorniDemo minus elapsed days. At 89 days elapsed, 1 remains: red
        ' text with the singular "giorno". At 85 days, 5 remain: orange-red. Past the trial, at 95
        ' days, the result is -5, which is also below 11 and shows orange-red. At 30 days, 60
        ' remain: green.
        If GiorniDemo - T3.Days = 1 Then  'se si deve bloccare il programma domani
            TextBox2.Text = "Versione DEMO " & 6 + Valore1.ToString.Substring(1, 3) & "." & Valore1.ToString.Substring(4, 1) & "." & Valore1.ToString.Substring(5, 2) & vbCrLf & "PC N°:" & Principale.SERIALC.Text & vbCrLf & "Contattare il fornitore per acquistare il prodotto." & vbCrLf & "TEL : " & Ncell & " oppure " & Ntel & " oppure " & NtelTEC
            TextBox3.ForeColor = Color.Red
            TextBox3.Text = "La versione DEMO si bloccherà tra " & GiorniDemo - T3.Days & " giorno."
        ElseIf GiorniDemo - T3.Days < 11 Then  'se si deve bloccare il programma entro 10 giorni
            TextBox2.Text = "Versione DEMO " & 6 + Valore1.ToString.Substring(1, 3) & "." & Valore1.ToString.Substring(4, 1) & "." & Valore1.ToString.Substring(5, 2) & vbCrLf & "PC N°:" & Principale.SERIALC.Text & vbCrLf & "Contattare il fornitore per acquistare il prodotto." & vbCrLf & "TEL : " & Ncell & " oppure " & Ntel & " oppure " & NtelTEC
            TextBox3.ForeColor = Color.OrangeRed
            TextBox3.Text = "La versione DEMO si bloccherà tra " & GiorniDemo - T3.Days & " giorni."
        Else
            TextBox2.Text = "Versione DEMO " & 6 + Valore1.ToString.Substring(1, 3) & "." & Valore1.ToString.Substring(4, 1) & "." & Valore1.ToString.Substring(5, 2) & vbCrLf & "PC N°:" & Principale.SERIALC.Text & vbCrLf & "Contattare il fornitore per acquistare il prodotto." & vbCrLf & "TEL : " & Ncell & " oppure " & Ntel & " oppure " & NtelTEC
            TextBox3.ForeColor = Color.Green
            TextBox3.Text = "La versione DEMO si bloccherà tra " & GiorniDemo - T3.Days & " giorni."
        End If

gestore:


        ' This handler matches the earlier ones, so a demo failure produces the same message box
        ' and Error.log line.
        If Err.Number Then

            ' Notifica errore dell'utente del programma.

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString _
                   & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            '------------------ Scrittura errore su file di log ----------------------------

            Dim myFile As String = Application.StartupPath & "\Error.log"

            Dim ErrString(17) As String

            ErrString(0) = Date.Now.Day.ToString
            ErrString(1) = "/"
            ErrString(2) = Date.Now.Month.ToString
            ErrString(3) = "/"
            ErrString(4) = Date.Now.Year.ToString
            ErrString(5) = " Ora:"
            ErrString(6) = Date.Now.Hour
            ErrString(7) = ":"
            ErrString(8) = Date.Now.Minute
            ErrString(9) = " - Error Number: "
            ErrString(10) = Err.Number
            ErrString(11) = " Line:"
            ErrString(12) = Err.Erl
            ErrString(13) = " in Form "
            ErrString(14) = Me.Name.ToString
            ErrString(15) = " - Descrizione Tecnica: "
            ErrString(16) = Err.Description
            ErrString(17) = vbCrLf

            File.AppendAllText(myFile, String.Concat(ErrString))

            '--------------------------------------------------------------------------------

        Else

        End If

    End Sub

    Private Sub About_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Shown fires after Load, so RinnovoAttivo already holds the count here.
        If Principale.TextBoxMenuOculista.Text = "Ottica" Then
            ' For "Ottica" the text is left unchanged; only the other two menu values rewrite the
            ' wording.
            Me.TextBox4.Text = Me.TextBox4.Text
        End If
        If Principale.TextBoxMenuOculista.Text = "Oculista" Then
            Me.TextBox4.Text = Me.TextBox4.Text.Replace("delle ottiche", "degli oculisti")
        End If
        If Principale.TextBoxMenuOculista.Text = "Entrambe" Then
            Me.TextBox4.Text = Me.TextBox4.Text.Replace("delle ottiche", "delle ottiche e degli oculisti")
        End If
        If RinnovoAttivo <> 0 Then
            LinkLabel2.Visible = True
        End If

        ' When the online-licence picker holds this fixed date, the form reports unlimited
        ' validity instead of an end date.
        If Principale.DateTimePickerOnLine.Value = CDate("01/01/3000") Then
            Label1.Text = "Questa Licenza ha validità illimitata."
        Else
            ' The first ten characters of the date's string form are shown, so the layout follows
            ' the current culture.
            Label1.Text = "Questa Licenza ha validità fino al " & Principale.DateTimePickerOnLine.Value.Date.ToString.Substring(0, 10)
        End If

        ' The text is converted to a number for this comparison. Any nonzero value appends the
        ' station number, and non-numeric text throws because there is no handler.
        If Principale.TextBoxFOL.Text <> 0 Then
            Me.Text &= " - Postazione N°" & Principale.TextBoxNegozioFatture.Text
        End If

    End Sub

    ''' <summary>
    ''' This link is only visible when Shown found active renewals; clicking it opens the partner
    ''' site with the default handler.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start("https://www.partner.example/")
        Return
    End Sub
End Class
