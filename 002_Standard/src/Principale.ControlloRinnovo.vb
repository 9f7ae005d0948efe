' Gates the main form's menus on two checks against the local Access database: an unlock code tied
' to the stored hardware code, and a renewal code kept in Statistica. controllaSECliente encodes
' the hardware code and compares it with DatiSoftware.Sblocco. On a match it runs
' controlloRinnovo; otherwise it enables only the unlock item. controlloRinnovo decodes the newest
' Statistica value into an expiry date, a checksum and two hardware characters, then sets Rinnovo
' and the work menus from the result. sblocco, reached from ToolStripMenuItem57, asks for a code,
' saves the outcome and calls controllaSECliente again so the menus follow the new state; it and
' controllaSECliente share the form's objConnection field, while controlloRinnovo opens its own.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Search strings that controlloRinnovo replaces, in this order, with the digits 0 to 9 and
    ''' then '-', to turn the stored Statistica value back into digits.
    ''' </summary>
    Dim codice1A, codice1B, codice1C, codice1D, codice1E, codice1F, codice1G, codice1H, codice1I, codice1L, codice1M As String ' Variabili di conversione del codice di Rinnovo

    ''' <summary>
    ''' Reads the stored unlock code, the licence value and the hardware code, then picks demo state
    ''' or full state. The licence value goes into NDEMO before any comparison, so it is set in both
    ''' states.
    ''' </summary>
    Private Sub controllaSECliente()
        On Error GoTo Err_Render

        Dim objCommand As New OleDbCommand
        Dim objReader As OleDbDataReader
        Dim cmd1 As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim SbloccoDB As String
        Dim CodiceHD As String
        Dim CodiceHDDECOD As String



        ' The shared form connection is reused, so it is opened only when closed and closed again
        ' at the end of the normal path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        objCommand.Connection = objConnection
        Dim sql As String = "SELECT Sblocco,Licenza FROM DatiSoftware"
        cmd1 = New OleDbCommand(sql, objConnection)
        objReader = cmd1.ExecuteReader()
        ' Only the first row is read. With no rows, Read returns False and reading the column
        ' raises an error that lands in Err_Render.
        objReader.Read()
        SbloccoDB = objReader(0)
        NDEMO = objReader(1)

        objReader.Close()

        sql = "SELECT CodiceHD FROM DatiHardware"
        cmd2 = New OleDbCommand(sql, objConnection)
        Dim objReader2 As OleDbDataReader = cmd2.ExecuteReader()
        objReader2.Read()
        CodiceHD = objReader2(0)
        objReader2.Close()

        ' Each digit and '-' becomes a two-letter pair. The pairs contain no digits or dashes, so
        ' later Replace calls never touch text inserted by earlier ones, and a code of n such
        ' characters becomes 2n letters.
        CodiceHDDECOD = CodiceHD
        CodiceHDDECOD = Replace(CodiceHDDECOD, "0", "AM") ' Codice vendita
        CodiceHDDECOD = Replace(CodiceHDDECOD, "1", "EC")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "2", "ID")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "3", "OF")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "4", "UG")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "5", "AK")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "6", "EZ")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "7", "IW")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "8", "OP")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "9", "UD")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "-", "SX")

        ' An empty stored code becomes a string of digits, which can never equal the encoded
        ' hardware code because that code has no digits left in it.
        If SbloccoDB = "" Then
            SbloccoDB = "000000000"
        End If

        ' Demo state needs both a mismatch and ProcederePCIFCS = 0. Any other ProcederePCIFCS
        ' value takes the full branch even when the codes differ.
        If CodiceHDDECOD <> SbloccoDB And ProcederePCIFCS = 0 Then
            ToolStripMenuItem57.Enabled = True
            ServerClientToolStripMenuItem.Enabled = False
            ServerRemotoToolStripMenuItem.Enabled = False
        Else
            ToolStripMenuItem57.Enabled = False
            ServerClientToolStripMenuItem.Enabled = True
            ServerRemotoToolStripMenuItem.Enabled = True

            ' controlloRinnovo opens its own connection, so the shared one stays open during this
            ' call and is closed only after it returns.
            Call controlloRinnovo() ' Avvio controllo rinnovo mensile

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Keeps the normal path out of the error block below.
        Exit Sub
Err_Render:
        ' Shows a message and appends one line to Error.log in the startup folder. Only sixteen of
        ' the eighteen array slots are filled, and String.Concat treats the empty ones as empty
        ' text.
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim Errore As String
            Errore = Application.StartupPath & "\Error.log"
            Dim NuovoErrore(17) As String
            NuovoErrore(0) = Date.Now.Day.ToString
            NuovoErrore(1) = "/"
            NuovoErrore(2) = Date.Now.Month.ToString
            NuovoErrore(3) = "/"
            NuovoErrore(4) = Date.Now.Year.ToString
            NuovoErrore(5) = " Ora:"
            NuovoErrore(6) = Date.Now.Hour
            NuovoErrore(7) = ":"
            NuovoErrore(8) = Date.Now.Minute
            NuovoErrore(9) = " - Error Number: "
            NuovoErrore(10) = Err.Number
            NuovoErrore(11) = " Line:"
            NuovoErrore(12) = Err.Erl
            NuovoErrore(13) = " in Form " & Me.Name.ToString
            NuovoErrore(14) = " - Descrizione Tecnica: " & Err.Description
            NuovoErrore(15) = vbCrLf
            File.AppendAllText(Errore, String.Concat(NuovoErrore))
        End If
    End Sub

    ''' <summary>
    ''' Validates the renewal code in the newest Statistica row and sets Rinnovo, which
    ''' ControlloUtenti later reads when deciding whether a single active user is logged in
    ''' automatically.
    ''' </summary>
    Public Sub controlloRinnovo()


        ' A local connection to Database.mdb beside the executable. It shadows the form's
        ' objConnection field, so opening or closing it here does not affect the caller.
        Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        If objConnection.State = ConnectionState.Closed Then 'Controllo lo stato della connessione. Se è chiusa la apro
            objConnection.Open()
        End If


        Dim sql As Object
        Dim cmd1 As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim cmd3 As OleDbCommand
        Dim cmd4 As OleDbCommand


        Dim data1, data2 As Date
        Dim codicehd As String
        Dim ValTot, ValTotC As String
        Dim newData, newMonth, newYear As String
        Dim newVal, newVal2 As String
        Dim newVal6 As String
        Dim Conteggio2 As Integer
        Dim Val7 As String

        newVal = ""
        newVal2 = ""
        newData = ""
        newMonth = ""
        newYear = ""


        sql = "SELECT DataInstall FROM DatiSoftware"
        cmd1 = New OleDbCommand(sql, objConnection)
        Dim objReader1 As OleDbDataReader = cmd1.ExecuteReader()
        objReader1.Read()
        data1 = objReader1(0)
        objReader1.Close()
        ' Installations older than the fixed cutoff hide the code entry item and its separator.
        ' The string literal is converted to a Date using the current culture.
        If data1 < "01/07/2020" Then 'Controllo se PC è stato installato prima del obbligo codice di 20 CR
            CodiceEFReedomToolStripMenuItem.Visible = False
            ToolStripSeparator48.Visible = False
        Else
            CodiceEFReedomToolStripMenuItem.Visible = True
            ToolStripSeparator48.Visible = True
        End If


        ' For those installations, or when TextBoxRinnovo is "0", the whole check is skipped and
        ' Rinnovo and the menus stay as they were.
        If data1 < "01/07/2020" Or TextBoxRinnovo.Text = "0" Then 'Controllo se PC è stato installato prima del obbligo codice di 20 CR e se il controllo rimovibile invece è installato non lo visualizzo
            Exit Sub
        End If
        Dim ValConv As String
        ValConv = ""
        ValTot = ""


        ' data2 is the reference date the expiry must exceed.
        data2 = Date.Today 'Data Attuale del Sistema

        sql = "SELECT count(*) FROM Operazioni WHERE Data>#" & data2 & "#" 'Inserisco una sql verificano se ci sono operazioni nelle interrogazione più recenti di data
        cmd4 = New OleDbCommand(sql, objConnection)
        Dim objReader4 As OleDbDataReader = cmd4.ExecuteReader()
        objReader4.Read()
        Dim Conteggio3 As String
        Conteggio3 = objReader4(0)
        objReader4.Close()

        ' When the log holds rows dated after today, MAX(Data) replaces today, so a system clock
        ' set earlier than logged activity does not make an expired code pass.
        If Conteggio3 > 0 Then 'Se ci sono interrogazioni superiori a Data1 eseguo un altra interrogazione mi indica quale è il numero più alto per confrontarlo poi ai valori successivi.
            sql = "SELECT MAX(Data) FROM Operazioni"
            Dim cmd3B As OleDbCommand
            cmd3B = New OleDbCommand(sql, objConnection)
            Dim objReader3B As OleDbDataReader = cmd3B.ExecuteReader()
            objReader3B.Read()
            data2 = objReader3B(0)
            objReader3B.Close()

        End If

        sql = "SELECT CodiceHD FROM DatiHardware"
        cmd2 = New OleDbCommand(sql, objConnection)
        Dim objReader2 As OleDbDataReader = cmd2.ExecuteReader()
        objReader2.Read()
        codicehd = objReader2(0)
        objReader2.Close()


        sql = "SELECT count(*) FROM Statistica"
        cmd3 = New OleDbCommand(sql, objConnection)
        Dim objReader3 As OleDbDataReader = cmd3.ExecuteReader()
        objReader3.Read()
        Dim Conteggio As String
        Conteggio = objReader3(0)
        objReader3.Close()

        ' Without any Statistica row, control goes to the final Else, which asks for a code.
        If Conteggio > 0 Then 'Verifica se c'è una "Statistica" di rinnovo in archivio

            ' Sorting by ID descending and reading one row takes the most recently added value.
            sql = "SELECT Valore1 FROM Statistica Order by ID DESC"
            cmd3 = New OleDbCommand(sql, objConnection)
            Dim objReaderVal As OleDbDataReader = cmd3.ExecuteReader()
            objReaderVal.Read()
            ValConv = objReaderVal(0)
            objReaderVal.Close()
            ' Characters 20 to 23 hold the hardware check and characters 0 to 19 hold the date and
            ' checksum. The value needs at least 24 characters; this method has no error handler,
            ' so a shorter value raises an exception to the caller.
            Val7 = ValConv.Chars(20) & ValConv.Chars(21) & ValConv.Chars(22) & ValConv.Chars(23)
            Dim i As Integer

            Val7 = Replace(Val7, codice1A, "0")
            Val7 = Replace(Val7, codice1B, "1")
            Val7 = Replace(Val7, codice1C, "2")
            Val7 = Replace(Val7, codice1D, "3")
            Val7 = Replace(Val7, codice1E, "4")
            Val7 = Replace(Val7, codice1F, "5")
            Val7 = Replace(Val7, codice1G, "6")
            Val7 = Replace(Val7, codice1H, "7")
            Val7 = Replace(Val7, codice1I, "8")
            Val7 = Replace(Val7, codice1L, "9")
            Val7 = Replace(Val7, codice1M, "-")

            ValTot = ValConv.Substring(0, 20)

            ValTot = Replace(ValTot, codice1A, "0")
            ValTot = Replace(ValTot, codice1B, "1")
            ValTot = Replace(ValTot, codice1C, "2")
            ValTot = Replace(ValTot, codice1D, "3")
            ValTot = Replace(ValTot, codice1E, "4")
            ValTot = Replace(ValTot, codice1F, "5")
            ValTot = Replace(ValTot, codice1G, "6")
            ValTot = Replace(ValTot, codice1H, "7")
            ValTot = Replace(ValTot, codice1I, "8")
            ValTot = Replace(ValTot, codice1L, "9")
            ValTot = Replace(ValTot, codice1M, "-")


            ValTotC = ValTot

            ' Decoded characters at indexes 1, 6, 7, 4, 2, 5, 3 and 8 are reordered into two day
            ' digits, two month digits and four year digits.
            newVal &= ValTotC.Chars(1)
            newVal &= ValTotC.Chars(6)
            newVal &= ValTotC.Chars(7)
            newVal &= ValTotC.Chars(4)
            newVal &= ValTotC.Chars(2)
            newVal &= ValTotC.Chars(5)
            newVal &= ValTotC.Chars(3)
            newVal &= ValTotC.Chars(8)

            For i = 0 To 7

                ' Conteggio2 sums the eight digits, so it ranges from 0 to 72. A non-digit
                ' character makes Int raise an error.
                Conteggio2 += Int(newVal(i).ToString)

            Next i

            newData = newVal(0).ToString & newVal(1).ToString
            newMonth = newVal(2).ToString & newVal(3).ToString
            newYear = newVal(4).ToString & newVal(5).ToString & newVal(6).ToString & newVal(7).ToString

            newVal6 = newData & "/" & newMonth & "/" & newYear

            ' The day/month/year text is converted with the current culture, and an impossible
            ' date raises an error.
            Dim datedbCHD As Date = newVal6

            ' Characters 9 and 0, in that order, form the two-digit checksum. For example, eight
            ' digits summing to 27 need '2' at index 9 and '7' at index 0.
            newVal2 &= ValTotC.Chars(9)
            newVal2 &= ValTotC.Chars(0)

            Dim Conteggio2CHD As Integer = Int(newVal2)

            ' All three conditions must hold: the checksum matches, the expiry is strictly later
            ' than data2, and decoded Val7 equals the hardware code's characters at indexes 3 then
            ' 1, so the hardware code needs at least four characters.
            If Conteggio2 = Conteggio2CHD And datedbCHD > data2 And Val7 = codicehd.Chars(3) & codicehd.Chars(1) Then 'Se il numero è stato inserito correttamente ed è maggiore delle statistiche inserite

                Rinnovo = True

                ClientiToolStripMenuItem.Enabled = True
                MerceToolStripMenuItem.Enabled = True
                ScadenzarioToolStripMenuItem1.Enabled = True
                OrdinazioniToolStripMenuItem.Enabled = True
                FatturazioneToolStripMenuItem1.Enabled = True
                ToolStripMenuItem46.Enabled = True
                DatiInterniToolStripMenuItem.Enabled = True
                InserisciCodiceValiditàToolStripMenuItem.Visible = True

                ' The expiry is later than data2, which is today or later, so the day difference
                ' is at least 1. With 14 days left the warning shows; with 15 it does not.
                If DateDiff(DateInterval.Day, Date.Today.Date, datedbCHD.Date) < 15 Then

                    MsgBox("Attenzione!!! Questo prodotto si bloccherà tra " & (DateDiff(DateInterval.Day, Date.Today.Date, datedbCHD.Date)).ToString & " giorni", vbInformation)

                End If

            Else

                ' A failed check disables the work menus but keeps ToolStripMenuItem54 and the
                ' code entry item available so a new code can be entered.
                Rinnovo = False
                MsgBox("Codice di Validità scaduto.", vbInformation)
                ClientiToolStripMenuItem.Enabled = False
                MerceToolStripMenuItem.Enabled = False
                ScadenzarioToolStripMenuItem1.Enabled = False
                OrdinazioniToolStripMenuItem.Enabled = False
                FatturazioneToolStripMenuItem1.Enabled = False
                ToolStripMenuItem46.Enabled = False
                DatiInterniToolStripMenuItem.Enabled = False
                ToolStripMenuItem54.Enabled = True
                InserisciCodiceValiditàToolStripMenuItem.Visible = True

            End If

        Else

            ' Same menu state as a failed check, with a prompt to enter a code instead.
            Rinnovo = False
            MsgBox("Inserire codice di Validità.", vbInformation)
            ClientiToolStripMenuItem.Enabled = False
            MerceToolStripMenuItem.Enabled = False
            ScadenzarioToolStripMenuItem1.Enabled = False
            OrdinazioniToolStripMenuItem.Enabled = False
            FatturazioneToolStripMenuItem1.Enabled = False
            ToolStripMenuItem46.Enabled = False
            DatiInterniToolStripMenuItem.Enabled = False
            ToolStripMenuItem54.Enabled = True
            InserisciCodiceValiditàToolStripMenuItem.Visible = True

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' This item is enabled by controllaSECliente only in demo state.
    ''' </summary>
    Private Sub ToolStripMenuItem57_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem57.Click
        Audio("Click")
        Call sblocco()
    End Sub

    ''' <summary>
    ''' Asks for the unlock code, stores success or failure in the DatiSoftware row with ID 0, and
    ''' reruns controllaSECliente so the menus follow the stored result.
    ''' </summary>
    Private Sub sblocco()
        On Error GoTo Err_Render

        Dim cmd1 As OleDbCommand
        Dim cmd2 As OleDbCommand
        Dim CodiceHD As String
        Dim SbloccoDB As String
        Dim Sblocco2 As String
        Dim CodiceHDDECOD As String
        Dim Sblocco2CHK As String

        If objConnection.State = ConnectionState.Closed Then 'Controllo lo stato della connessione. Se è chiusa la apro
            objConnection.Open()
        End If

        'Inserisco in una variabile il Codice Hardware e il Codice di Sblocco senza decodificare oper verificare se corrispondo dopo averli decodificati.
        Dim sql As String = "SELECT CodiceHD FROM DatiHardware"
        cmd1 = New OleDbCommand(sql, objConnection)
        Dim objReader As OleDbDataReader = cmd1.ExecuteReader()
        objReader.Read()
        CodiceHD = objReader(0)
        objReader.Close()

        sql = "SELECT Sblocco FROM DatiSoftware"
        cmd2 = New OleDbCommand(sql, objConnection)
        Dim objReader1 As OleDbDataReader = cmd2.ExecuteReader()
        objReader1.Read()
        SbloccoDB = objReader1(0)
        objReader1.Close()

        ' The prompt shows the hardware code followed by a fixed suffix and the number in numtel,
        ' and pre-fills the stored code.
        Sblocco2 = InputBox("Comunicare il numero " & CodiceHD & "970086" & " al fornitore" & vbCr &
                           " per ottenere il codice di accesso" & vbCr & vbCr & "Telefonare al numero" & numtel, "INSERIMENTO CODICE DI SBLOCCO", SbloccoDB)


        ' Cancel or an empty entry returns an empty string, so the stored code is used instead.
        If Sblocco2 = "" Then
            Sblocco2 = SbloccoDB
        End If

        'Decodificare
        CodiceHDDECOD = CodiceHD
        CodiceHDDECOD = Replace(CodiceHDDECOD, "0", "AM") ' Codice vendita
        CodiceHDDECOD = Replace(CodiceHDDECOD, "1", "EC")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "2", "ID")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "3", "OF")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "4", "UG")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "5", "AK")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "6", "EZ")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "7", "IW")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "8", "OP")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "9", "UD")
        CodiceHDDECOD = Replace(CodiceHDDECOD, "-", "SX")

        'Decodificare Sblocco2
        Sblocco2CHK = Sblocco2
        ' The typed code goes through the same table as the hardware code. A stored code saved by
        ' an earlier success is already letters only, so it passes through unchanged and still
        ' matches when the pre-filled value is accepted.
        Sblocco2CHK = Replace(Sblocco2CHK, "0", "AM") ' Codice vendita
        Sblocco2CHK = Replace(Sblocco2CHK, "1", "EC")
        Sblocco2CHK = Replace(Sblocco2CHK, "2", "ID")
        Sblocco2CHK = Replace(Sblocco2CHK, "3", "OF")
        Sblocco2CHK = Replace(Sblocco2CHK, "4", "UG")
        Sblocco2CHK = Replace(Sblocco2CHK, "5", "AK")
        Sblocco2CHK = Replace(Sblocco2CHK, "6", "EZ")
        Sblocco2CHK = Replace(Sblocco2CHK, "7", "IW")
        Sblocco2CHK = Replace(Sblocco2CHK, "8", "OP")
        Sblocco2CHK = Replace(Sblocco2CHK, "9", "UD")
        Sblocco2CHK = Replace(Sblocco2CHK, "-", "SX")

        ' On a mismatch the stored code is overwritten with digits and Licenza is set to -1. The
        ' connection is closed before controllaSECliente reopens it and, finding no match, returns
        ' to demo state unless ProcederePCIFCS is nonzero.
        If CodiceHDDECOD <> Sblocco2CHK Then
            MsgBox("Codice Errato!")
            MsgBox("Per ottenere il codice di accesso," & vbCr & "contattare il fornitore" & vbCr & "al numero telefonico : " & numtel)
            sql = "UPDATE DatiSoftware SET Sblocco='" & "0000000000" & "' , Licenza=" & "-1" & " WHERE ID=0"
            Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
            ' ExecuteScalar is used here only to run the UPDATE.
            Dim objrec As OleDbDataAdapter = cmd3.ExecuteScalar
            objConnection.Close()
            Call controllaSECliente()
        Else
            MsgBox("Codice Corretto." & vbCr & "Demo sbloccata!")
            ' The encoded form is saved, which is exactly what controllaSECliente compares with
            ' the encoded hardware code, and Licenza becomes -2. The value is bound by position to
            ' the single placeholder.
            sql = "UPDATE DatiSoftware SET Sblocco=? , Licenza=" & "-2" & " WHERE ID=0"
            Dim cmd3 As New OleDb.OleDbCommand(sql, objConnection)
            cmd3.Parameters.AddWithValue("@Sblocco", Sblocco2CHK)
            Dim objrec As OleDbDataAdapter = cmd3.ExecuteScalar
            ToolStripMenuItem57.Enabled = False
            AttivazioneModuliToolStripMenuItem.Enabled = True
            Call AttivazioneModulare()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' The UPDATE has already run, so this fresh read sees the new code and takes the full
            ' branch, enabling the server menus and running controlloRinnovo.
            Call controllaSECliente()

        End If

        Exit Sub
Err_Render:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim Errore As String
            Errore = Application.StartupPath & "\Error.log"
            Dim NuovoErrore(17) As String
            NuovoErrore(0) = Date.Now.Day.ToString
            NuovoErrore(1) = "/"
            NuovoErrore(2) = Date.Now.Month.ToString
            NuovoErrore(3) = "/"
            NuovoErrore(4) = Date.Now.Year.ToString
            NuovoErrore(5) = " Ora:"
            NuovoErrore(6) = Date.Now.Hour
            NuovoErrore(7) = ":"
            NuovoErrore(8) = Date.Now.Minute
            NuovoErrore(9) = " - Error Number: "
            NuovoErrore(10) = Err.Number
            NuovoErrore(11) = " Line:"
            NuovoErrore(12) = Err.Erl
            NuovoErrore(13) = " in Form " & Me.Name.ToString
            NuovoErrore(14) = " - Descrizione Tecnica: " & Err.Description
            NuovoErrore(15) = vbCrLf
            File.AppendAllText(Errore, String.Concat(NuovoErrore))
        End If
    End Sub

End Class
