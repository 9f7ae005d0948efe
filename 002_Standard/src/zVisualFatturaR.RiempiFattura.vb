' Loads a stored invoice from MySQL into the form and rebuilds its totals. Choosing a month fills
' ComboBox7 with the numbers of matching FattureR rows whose Numerazione is empty. Choosing a
' number runs caricadatifattura, then riempifattura, which clears the form and fills the header,
' the VAT rates (RiempicomboIVA), the day, the client and finally the lines (riempirighefattura).
' RiempicomboIVA must run before the lines are read, because each line is matched against
' FIVA1..FIVA4 to choose its DataGridView2 row. Every method opens the shared objConnection if it
' is closed and closes it again, so callers reopen it after a call.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The invoice's VAT percentages, read by RiempicomboIVA from its stored rates. They are used to
    ''' map each line to rows 0..3 of DataGridView2.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer

    ''' <summary>
    ''' Receives the NumeroRBis column of the loaded invoice in riempifattura.
    ''' </summary>
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fills ComboBox7 with invoice numbers for the year in ComboBox1 and the month in ComboBox9,
    ''' or disables it with "Nessuna fattura" when the count is zero.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errore
        'FATTURE DA COMPLETARE=0
        Dim command As MySqlCommand
        Dim comand2 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim myCommand3 As New MySqlCommand
        Dim Commandtext As String
        Dim NumeroFatture As Integer
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myCommand3.Connection = objConnection

        Dim I As Integer

        ' The count is read first because the list loop below reads exactly that many rows from
        ' the second query.
        Commandtext = "SELECT count(*) FROM FattureR WHERE Anno=@Anno AND Mese=@Mese AND Numerazione =''"
        command = New MySqlCommand(Commandtext, objConnection)
        command.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        command.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Reader = command.ExecuteReader
        Reader.Read()
        NumeroFatture = (Reader.Item(0))
        Reader.Close()

        ComboBox7.Items.Clear()
        '#################################################
        If NumeroFatture <> 0 Then

            Commandtext = "SELECT Numero FROM FattureR WHERE Anno=@Anno AND Mese=@Mese AND Numerazione =''"
            comand2 = New MySqlCommand(Commandtext, objConnection)
            comand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            comand2.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Reader2 = comand2.ExecuteReader

            ' With a count of 3, Read is called three times and three numbers are added, in the
            ' order the server returns them.
            For I = 0 To NumeroFatture - 1
                Reader2.Read()
                ComboBox7.Items.Add(Reader2.Item(0))
            Next
            Reader2.Close()

            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If
        ' On success, execution falls through to the errore label with Err.Number at 0, so nothing
        ' is logged.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errore:
        ' Nothing compared with a number means 0, so this branch runs only after a runtime error
        ' has jumped here.
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileReader As String
            fileReader = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the program folder; date and time parts are not
            ' zero padded, so 9:05 is written as 9:5.
            File.AppendAllText(fileReader, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' The "Selezionare" placeholder is skipped; any real month clears the loaded invoice before
    ''' the number list is rebuilt, so no data from the old invoice is left on screen.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub


    ''' <summary>
    ''' An empty text is skipped, which is the state right after riempinumeri clears the list.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.Text <> "" Then

            caricadatifattura()

        End If



    End Sub

    ''' <summary>
    ''' Loads the chosen invoice, then derives the line and page counts and enables Button6.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount

        ' Pages hold 20 lines, and subtracting 0.01 before Int truncates keeps an exact multiple
        ' on its own page count: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, 40 rows
        ' give 2, and 0 rows give 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))

        'attivare form ristampa
        Button6.Enabled = True

    End Sub
    ''' <summary>
    ''' Reads the four VAT rates stored for invoice IDF, shows them as percentages in column 1 of
    ''' DataGridView2 and keeps them in FIVA1..FIVA4 for riempirighefattura.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim command2 As MySqlCommand
            Dim MySqlRead As MySqlDataReader
            Dim SQLTEXT

            SQLTEXT = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=" & IDF & ""
            command2 = New MySqlCommand(SQLTEXT, objConnection)
            MySqlRead = command2.ExecuteReader
            MySqlRead.Read()
            ' A stored rate of 22 is shown as "22%"; rows 0..3 of DataGridView2 must already
            ' exist.
            DataGridView2.Rows(0).Cells(1).Value = MySqlRead.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = MySqlRead.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = MySqlRead.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = MySqlRead.Item(3) & "%"
            ' Assigning to Integer converts the stored value, so a fractional rate would be
            ' rounded to a whole number here.
            FIVA1 = MySqlRead.Item(0)
            FIVA2 = MySqlRead.Item(1)
            FIVA3 = MySqlRead.Item(2)
            FIVA4 = MySqlRead.Item(3)
            MySqlRead.Close()

        Catch ex As Exception

            ' If the query fails or returns no row, Item throws and the grid shows the FIVA values
            ' left by the previous load, which are 0 before any load.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"


        End Try

        ' The connection is closed on exit, so riempifattura must reopen it before its next query.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Clears the form, then fills header, VAT rates, day and client from FattureR and
    ''' ClienteFatturaR, and hands over to riempirighefattura for the lines and totals.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo Errore

        Dim Convertitore

        '##########################################################################################################################
        '##################################CANCELLA CONTENUTO CARO CASELLE DATAGRID E TESTATA FATTURA##############################
        '##########################################################################################################################
        cancellafattura()
        Dim myCommand As New MySqlCommand
        Dim command As MySqlCommand
        Dim Command2 As MySqlCommand
        Dim Command3 As MySqlCommand
        Dim Command4 As MySqlCommand
        Dim Command5 As MySqlCommand

        Dim DatiReaderIVA As MySqlDataReader
        Dim DatiReader As MySqlDataReader
        Dim DatiReader2 As MySqlDataReader
        Dim DatiReader3 As MySqlDataReader
        Dim DatiReader4 As MySqlDataReader

        Dim ControlloProprietà As Integer
        Dim IDFatturaCarica As Integer

        Dim Sqltext As String
        '###############################################################
        '################RIEMPE DATI TESTATA############################
        '###############################################################
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myCommand.Connection = objConnection


        ' The row is found by number and year only; the month in ComboBox9 plays no part in these
        ' lookups.
        Sqltext = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        Command4 = New MySqlCommand(Sqltext, objConnection)
        Command4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        DatiReader = Command4.ExecuteReader
        DatiReader.Read()

        ComboBox4.Text = DatiReader.Item(0)
        TextBox15.Text = DatiReader.Item(1)
        TextBox16.Text = DatiReader.Item(2)
        TextBox17.Text = DatiReader.Item(3)


        TextBox24.Text = DatiReader.Item(5)
        ' ARTIVA is kept as text in Convertitore.
        Convertitore = DatiReader.Item(4).ToString
        DatiReader.Close()

        Sqltext = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        Command3 = New MySqlCommand(Sqltext, objConnection)
        Command3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        DatiReader3 = Command3.ExecuteReader
        DatiReader3.Read()
        ' The invoice ID links the VAT, client and line tables, which are all queried by it.
        IDFatturaCarica = DatiReader3.Item(0)
        DatiReader3.Close()

        RiempicomboIVA(IDFatturaCarica)

        '####################################################################
        '#################trovare il giorno per riempire le caselle##########
        '###################################################################
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Sqltext = "SELECT Giorno FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        Command5 = New MySqlCommand(Sqltext, objConnection)
        Command5.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        DatiReader4 = Command5.ExecuteReader
        DatiReader4.Read()
        GIORNO = DatiReader4.Item(0)
        DatiReader4.Close()

        '##################################################################################
        '###################DEFINISCO SE IL CLIENTE è UNA SOCIETà#########################
        '#################################################################################

        ControlloProprietà = 0

        ' The client text selected in ComboBox8 is built to match the combo's entries.
        Sqltext = "SELECT RagSociale,Cognome,Nome FROM ClienteFatturaR WHERE Fattura=" & IDFatturaCarica & ""
        Command2 = New MySqlCommand(Sqltext, objConnection)
        DatiReader = Command2.ExecuteReader
        DatiReader.Read()

        ' With RagSociale "R", Cognome "C" and Nome "N" the text is "R (C N)"; with only a surname
        ' it is "C N"; when Cognome is empty the text is RagSociale alone, even if that is empty
        ' too.
        If (DatiReader.Item(0).ToString = "") = False And (DatiReader.Item(1).ToString = "") = False Then
            ComboBox8.SelectedItem = DatiReader.Item(0).ToString & " " & "(" & DatiReader.Item(1).ToString & " " & DatiReader.Item(2).ToString & ")"
        ElseIf (DatiReader.Item(0).ToString = "") And (DatiReader.Item(1).ToString = "") = False Then
            ComboBox8.SelectedItem = DatiReader.Item(1).ToString & " " & DatiReader.Item(2).ToString
        Else
            ComboBox8.SelectedItem = DatiReader.Item(0).ToString
        End If

        DatiReader.Close()


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Sqltext = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDFatturaCarica & ""
        Command3 = New MySqlCommand(Sqltext, objConnection)
        DatiReader2 = Command3.ExecuteReader
        DatiReader2.Read()


        ' Columns are read by position: CAP goes to TextBox3, N to TextBox4, Via to TextBox5 and
        ' Città to TextBox7; Intestazione (index 11) is read but not shown.
        TextBox20.Text = DatiReader2.Item(0).ToString
        TextBox19.Text = DatiReader2.Item(1).ToString
        TextBox21.Text = DatiReader2.Item(2).ToString
        TextBox3.Text = DatiReader2.Item(5).ToString
        TextBox4.Text = DatiReader2.Item(4).ToString
        TextBox5.Text = DatiReader2.Item(3).ToString
        TextBox7.Text = DatiReader2.Item(6).ToString
        TextBox18.Text = DatiReader2.Item(7).ToString
        TextBox8.Text = DatiReader2.Item(8).ToString
        TextBox9.Text = DatiReader2.Item(9).ToString
        TextBox22.Text = DatiReader2.Item(10).ToString
        DatiReader2.Close()

        ControlloProprietà = 1


        ' ControlloProprietà is always 1 by this point, so riempicampicliente always runs after
        ' the client fields are filled.
        If ControlloProprietà = 1 Then riempicampicliente()

        ' Runs last, after the FIVA rates are set and the grids have been cleared by
        ' cancellafattura, since it adds to the existing totals.
        riempirighefattura()


        ' Together with the next line this leaves the connection closed whatever its state was.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Errore:
        If Err.Number <> Nothing Then
            ' The connection is closed before the message, so the next load starts from a closed
            ' connection; a failure part way leaves the form partly filled.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileReader As String
            fileReader = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileReader, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If


    End Sub
    ''' <summary>
    ''' Adds one DataGridView1 row per stored line, computes each line's net and gross values, and
    ''' adds them to the per-rate totals in DataGridView2 and the overall totals in DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()

        '###############################################################
        '################RIEMPE DATI RIGHE##############################
        '###############################################################

        Dim Mycommand, Mycommand2 As MySqlCommand
        Dim DatiReadercorpo, reader2 As MySqlDataReader
        Dim IVATEXT As Double = 0
        Dim i, CARICAID As Integer
        Dim PrezzoConScontoIva As Double
        Dim SqlText As String
        Dim PrezzoSenzaIva As Double
        Dim CassaCarica As Integer
        Dim CONTEGGIO As Integer
        Dim Mycommand4 As MySqlCommand
        On Error GoTo Errore

        Dim myCommand1 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myCommand1.Connection = objConnection
        SqlText = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        Mycommand = New MySqlCommand(SqlText, objConnection)
        Mycommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Mycommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        reader2 = Mycommand.ExecuteReader
        reader2.Read()
        CARICAID = reader2.Item(0)
        reader2.Close()

        ' The line count sizes the grid in one Add, and the loop then reads exactly that many
        ' rows.
        SqlText = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=" & CARICAID & ""
        Mycommand2 = New MySqlCommand(SqlText, objConnection)
        DatiReadercorpo = Mycommand2.ExecuteReader
        DatiReadercorpo.Read()
        CONTEGGIO = DatiReadercorpo.Item(0)
        DatiReadercorpo.Close()

        If CONTEGGIO > 0 Then
            ' Lines are written by index into rows 0..CONTEGGIO-1, so DataGridView1 must hold no
            ' rows before this Add.
            DataGridView1.Rows.Add(CONTEGGIO)

            ' SELECT * is read by column position, so the column order of ContenutoFatturaR fixes
            ' which value lands in which cell.
            SqlText = "SELECT * FROM ContenutoFatturaR WHERE Fattura=" & CARICAID & ""
            Mycommand4 = New MySqlCommand(SqlText, objConnection)
            DatiReadercorpo = Mycommand4.ExecuteReader

            For i = 0 To CONTEGGIO - 1
                DatiReadercorpo.Read()
                DataGridView1.Rows(i).Cells(0).Value = DatiReadercorpo.Item(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = DatiReadercorpo.Item(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = DatiReadercorpo.Item(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = DatiReadercorpo.Item(2).ToString
                PrezzoConScontoIva = DatiReadercorpo.Item(9)
                Dim PIVA As Double = DatiReadercorpo.Item(9).ToString()
                ' Column 4 is the unit price rounded to 2 decimals with halves rounded away from
                ' zero.
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(PrezzoConScontoIva, 2, MidpointRounding.AwayFromZero)


                ' Column 5 is the net amount, quantity times unit price.
                PrezzoConScontoIva = (DatiReadercorpo.Item(4) * DatiReadercorpo.Item(9))
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(PrezzoConScontoIva, 2, MidpointRounding.AwayFromZero)

                ' The stored rate is a fraction, so 0.22 is shown as 22 in column 6 and kept as
                ' 0.22 in IVATEXT.
                If DatiReadercorpo.Item(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    IVATEXT = 0
                Else
                    DataGridView1.Rows(i).Cells(6).Value = DatiReadercorpo.Item(6) * 100
                    IVATEXT = DatiReadercorpo.Item(6)
                End If

                DataGridView1.Rows(i).Cells(7).Value = DatiReadercorpo.Item(7)

                '########################################################################################
                '########CALCOLO IVA
                '#########################################################################################
                PrezzoConScontoIva = (DatiReadercorpo.Item(4) * (DatiReadercorpo.Item(5)) - DatiReadercorpo.Item(7)) + ((((DatiReadercorpo.Item(4) * (DatiReadercorpo.Item(5)) - DatiReadercorpo.Item(7))) * DatiReadercorpo.Item(6)))

                '##########################################################################################
                '##############CALCOLO SCORPORO IVA############################################################

                If (CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0) Then

                    Dim Prima, Cassa, Quantita, Resto As Double
                    Dim IVAint As Integer

                    PrezzoSenzaIva = PIVA
                    Cassa = DataGridView1.Rows(i).Cells(7).Value
                    Quantita = DataGridView1.Rows(i).Cells(1).Value
                    ' Converting to Integer rounds, so floating noise in 0.22 * 100 still gives
                    ' 22.
                    IVAint = (IVATEXT * 100)

                    Prima = Math.Round(PrezzoSenzaIva * Quantita - Cassa, 2, MidpointRounding.AwayFromZero)
                    Resto = Math.Round(Prima * IVAint / 100, 2, MidpointRounding.AwayFromZero)

                    ' This equals (P·Q − C)·(1 + rate): with P = 10, Q = 2, C = 4 and a rate of 22
                    ' it gives (10 + 8 × 0.22) × 2 − 4 = 19.52, which is 16 × 1.22.
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((PrezzoSenzaIva + ((PrezzoSenzaIva - (Cassa / Quantita)) * IVAint / 100)) * Quantita - Cassa, 2, MidpointRounding.AwayFromZero)


                Else
                    Dim IVAint As Integer
                    IVAint = (IVATEXT * 100)
                    ' Here C is 0, so the unit price with VAT is rounded first and then
                    ' multiplied: P = 10, rate 22, Q = 2 gives 12.2 × 2 = 24.4; unlike the other
                    ' branch, rounding happens per unit.
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((PIVA + (PIVA * (IVAint / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

                End If


                Dim IDIVACAL As Integer = 0

                ' The percentage text is compared with each FIVA in turn and the first match wins,
                ' so equal rates map to the lowest row; a rate matching none keeps IDIVACAL at 0
                ' and is added to row 0.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case FIVA1
                        IDIVACAL = 0
                        CassaCarica = FIVA1

                    Case FIVA2
                        IDIVACAL = 1
                        CassaCarica = FIVA2

                    Case FIVA3
                        IDIVACAL = 2
                        CassaCarica = FIVA3

                    Case FIVA4
                        IDIVACAL = 3
                        CassaCarica = FIVA4
                    Case Else
                        '"Per le aliquote successivamentedi parla al rivenditore"
                End Select


                ' Multiplying by 1 turns the object cell value into a number, so the cell holds a
                ' numeric running net total for this rate.
                DataGridView2.Rows(IDIVACAL).Cells(0).Value = (DataGridView2.Rows(IDIVACAL).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1

                ' Column 2 of the rate row sums the per-line amounts from column 7.
                DataGridView2.Rows(IDIVACAL).Cells(2).Value = DataGridView2.Rows(IDIVACAL).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)

                ' Column 3 of the rate row sums the gross values from column 8.
                DataGridView2.Rows(IDIVACAL).Cells(3).Value = (DataGridView2.Rows(IDIVACAL).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                'Inserimento ed aggiornamento cumulativo 
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                ' DataGridView3 row 0 keeps the invoice-wide sums of column 7 and of the gross
                ' values.
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

                ' Called once per line, after that line's amounts have been added to the totals.
                sistemadecimaliLOAD(i)

            Next i
            DatiReadercorpo.Close()

        Else


        End If




        ' Reached only when no error occurred; the Errore block below also closes the connection
        ' on failure.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' An error in this method is handled here and not passed back to riempifattura, so the caller's
' remaining steps still run.
Errore:
        If Err.Number <> Nothing Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileReader As String
            fileReader = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileReader, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub


End Class
