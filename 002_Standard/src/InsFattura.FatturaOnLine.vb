' Uploads the invoice shown in this form to a remote MySQL database, and adds a 'split payment'
' line to the invoice grid. UpFatturaOnLine builds its connection from the settings on Principale.
' Inside one transaction it writes the header to Fatture and reads back its ID. That ID links the
' customer row, every grid line, a Table01 row and, when ComboBox6 is visible, a Table03 row whose
' own ID is then written into Fatture.ARTIVA. SbloccaFattureOnline resets the Blocco flag for the
' current Circuito without a transaction. Both split-payment buttons run InserireSplitPayment,
' which appends a line carrying the tax total from SommaIva, adjusts the summary grids and finally
' calls sistemadecimali.
Imports MySql.Data.MySqlClient

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Private Sub UpFatturaOnLine()


        Dim SQLLv As String

        ' The connection string is rebuilt from Principale's text boxes on every call, so edits to
        ' those settings apply to the next upload.
        Dim ConnectionStringRemoto = "Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;"
        Dim ConOnline As New MySqlConnection(ConnectionStringRemoto)

        ' Any runtime error jumps to Errore, where the open transaction is rolled back and the
        ' connection is closed.
        Dim Trans As MySqlTransaction = Nothing
        On Error GoTo Errore

        If ConOnline.State = ConnectionState.Closed Then
            ConOnline.Open()
        End If

        If ConOnline.State = ConnectionState.Closed Then
            ConOnline.Open()
        End If

        Dim NumeroFattura As Integer
        ' A non-numeric TextBox1 raises here and jumps to Errore before any row is written; the
        ' same text is sent as @Numero below.
        NumeroFattura = CInt(TextBox1.Text)

        Dim dataFattura As Date
        ' CDate parses with the current culture; an unparsable date also ends in Errore before the
        ' transaction exists.
        dataFattura = CDate(TextBox2.Text)

        Dim GiornoFattura As Integer = dataFattura.Day
        Dim MeseFattura As Integer = dataFattura.Month
        Dim AnnoFattura As Integer = dataFattura.Year


        Dim campoNegozio = ""
        Dim Valoreneg = ""


        ' One NegozioN column is added per store up to TextBoxNMaxFatture, and only the store
        ' equal to TextBoxNegozioFatture gets its own number. Example: max 3 and store 2 give
        ' ",Negozio1,Negozio2,Negozio3" and ",'0','2','0'".
        For I As Integer = 1 To Int(Principale.TextBoxNMaxFatture.Text)

            campoNegozio = campoNegozio & ",Negozio" & I

            If I = Int(Principale.TextBoxNegozioFatture.Text) Then
                Valoreneg = Valoreneg & ",'" & I & "'"
            Else
                Valoreneg = Valoreneg & ",'0'"
            End If

        Next

        ' Day, month, year and the store values are concatenated as literals, the other values go
        ' through parameters, and Operazione is always 'INS'.
        SQLLv = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & campoNegozio & ",iva1,iva2,iva3,iva4) VALUES (@Numero," & GiornoFattura & "," & MeseFattura & "," & AnnoFattura & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'INS'" & Valoreneg & ",@iva1,@iva2,@iva3,@iva4)"
        ' The transaction starts only after parsing succeeded; every command from here on runs
        ' with Trans, so the header, customer, lines and extra tables commit or roll back
        ' together.
        Trans = ConOnline.BeginTransaction()
        Dim CmdAInsInfattu As New MySqlCommand(SQLLv, ConOnline, Trans)
        CmdAInsInfattu.Parameters.AddWithValue("@Numero", TextBox1.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ' Commas become dots so that amounts typed with a comma decimal separator reach MySQL in
        ' dot form.
        CmdAInsInfattu.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
        CmdAInsInfattu.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
        CmdAInsInfattu.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
        CmdAInsInfattu.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@iva1", Principale.IVA1.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@iva2", Principale.IVA2.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@iva3", Principale.IVA3.Text)
        CmdAInsInfattu.Parameters.AddWithValue("@iva4", Principale.IVA4.Text)
        Dim ReadExecute As MySqlDataAdapter

        ReadExecute = CmdAInsInfattu.ExecuteScalar

        ' The new ID is found again by number, year, numbering and circuit. If several rows match,
        ' the first one read is used; if none match, reading column 0 raises and Errore rolls
        ' everything back.
        SQLLv = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=" & AnnoFattura & " AND Numerazione=@Numerazione AND Circuito=@Circuito"

        Dim CmdIdTot As New MySqlCommand(SQLLv, ConOnline, Trans)
        CmdIdTot.Parameters.AddWithValue("@Numero", TextBox1.Text)
        CmdIdTot.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        CmdIdTot.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        Dim ReadIdTot As MySqlDataReader
        ReadIdTot = CmdIdTot.ExecuteReader()
        ReadIdTot.Read()

        ' From here NumeroFattura holds the Fatture ID, not the typed invoice number, and every
        ' later insert uses it as the link.
        NumeroFattura = CInt(ReadIdTot(0))

        ReadIdTot.Close()

        Dim Vaelo = ""

        ' RadioButton1 selects Intestazione 'R'; any other choice stores 'CN'.
        If RadioButton1.Checked = True Then
            Vaelo = "R"
        Else
            Vaelo = "CN"
        End If

        SQLLv = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (" & NumeroFattura & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,'" & Vaelo & "',@Circuito)"

        Dim CmdACliFat As New MySqlCommand(SQLLv, ConOnline, Trans)
        CmdACliFat.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
        CmdACliFat.Parameters.AddWithValue("@Cognome", TextBox19.Text)
        CmdACliFat.Parameters.AddWithValue("@Nome", TextBox21.Text)
        CmdACliFat.Parameters.AddWithValue("@Via", TextBox4.Text)
        CmdACliFat.Parameters.AddWithValue("@N", TextBox5.Text)
        CmdACliFat.Parameters.AddWithValue("@CAP", TextBox7.Text)
        CmdACliFat.Parameters.AddWithValue("@Citta", TextBox3.Text)
        CmdACliFat.Parameters.AddWithValue("@Piva", TextBox8.Text)
        CmdACliFat.Parameters.AddWithValue("@CF", TextBox9.Text)
        CmdACliFat.Parameters.AddWithValue("@Stato", TextBox18.Text)
        CmdACliFat.Parameters.AddWithValue("@Provincia", TextBox22.Text)
        CmdACliFat.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        Dim ReadComCliFat As MySqlDataAdapter

        ReadComCliFat = CmdACliFat.ExecuteScalar

        'Inserisco Contenuto
        For I As Integer = 0 To DataGridView1.RowCount - 1

            ' The grid columns do not follow the variable names: cell 3 goes to Descrizione, 0 to
            ' Un, 1 to Quantità, 4 to PrezzoUni, 7 to Sconto, 2 to CODICE and 9 to Prez3.
            Dim Quantita As String = DataGridView1.Rows(I).Cells(3).Value
            Dim Percciva As String = DataGridView1.Rows(I).Cells(0).Value
            Dim Prezzo As String = DataGridView1.Rows(I).Cells(1).Value
            Dim NPercciva As String = DataGridView1.Rows(I).Cells(2).Value
            Dim Total As String = DataGridView1.Rows(I).Cells(4).Value
            Dim Prezz2 As String = DataGridView1.Rows(I).Cells(7).Value
            Dim Pz3 As String = DataGridView1.Rows(I).Cells(9).Value

            ' Column 6 holds a percentage and becomes a fraction: 22 gives 0.22. Under a comma
            ' culture its text is "0,22", turned into "0.22" below.
            Dim Aliquota As Double = DataGridView1.Rows(I).Cells(6).Value / 100

            SQLLv = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3) VALUES (" & NumeroFattura & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@Codice,@Circuito,@Prez3)"

            Dim CmdAInsConFat2 As New MySqlCommand(SQLLv, ConOnline, Trans)
            CmdAInsConFat2.Parameters.AddWithValue("@Descrizione", Quantita)
            CmdAInsConFat2.Parameters.AddWithValue("@Un", Percciva)
            CmdAInsConFat2.Parameters.AddWithValue("@Quantita", Prezzo.Replace(",", "."))
            CmdAInsConFat2.Parameters.AddWithValue("@PrezzoUni", Total.Replace(",", "."))
            CmdAInsConFat2.Parameters.AddWithValue("@AliquotaIVA", Aliquota.ToString.Replace(",", "."))
            CmdAInsConFat2.Parameters.AddWithValue("@Sconto", Prezz2.Replace(",", "."))
            CmdAInsConFat2.Parameters.AddWithValue("@Codice", NPercciva)
            CmdAInsConFat2.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            CmdAInsConFat2.Parameters.AddWithValue("@Prez3", Pz3.Replace(",", "."))
            Dim ReadComConFat2 As MySqlDataAdapter

            ReadComConFat2 = CmdAInsConFat2.ExecuteScalar

        Next

        ' Table01 and Table03 rows are linked through the ID read into NumeroFattura, as the
        ' customer and line rows are.
        Dim IDREMOTO As Integer = NumeroFattura

        ' TextBox23 supplies CampoA2 of the Table01 row, which is linked by the same Fatture ID.
        Dim AppoggioTableA2 As String = TextBox23.Text

        SQLLv = "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES (@CampoA1,@CampoA2,@Circuito)"

        Dim CmdAInsertTableA As New MySqlCommand(SQLLv, ConOnline, Trans)
        CmdAInsertTableA.Parameters.AddWithValue("@CampoA1", IDREMOTO.ToString)
        CmdAInsertTableA.Parameters.AddWithValue("@CampoA2", AppoggioTableA2)
        CmdAInsertTableA.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        Dim ReadInserT As MySqlDataAdapter
        ReadInserT = CmdAInsertTableA.ExecuteScalar()

        ' The Table03 step runs only while ComboBox6 is visible. Otherwise ARTIVA keeps the
        ' ComboBox6 text stored with the header.
        If ComboBox6.Visible = True Then
            'Tabella03 (Serve per le note o altro usato per Artiva)

            Dim AppoggioCodTableA1 As String = ""
            Dim AnimaleL As String = ""
            AppoggioCodTableA1 = ComboBox6.Text

            ' The typographic apostrophe is replaced in the text box itself, so the form also
            ' shows the normalised note.
            TextBox13.Text = TextBox13.Text.Replace("’", "'")
            AnimaleL = TextBox13.Text

            SQLLv = "INSERT INTO Table03 (Codice,CampoA1,Note1,Circuito) VALUES (@Codice,@CampoA1,@Note1,@Circuito)"

            Dim CmdAInsTab3 As New MySqlCommand(SQLLv, ConOnline, Trans)
            CmdAInsTab3.Parameters.AddWithValue("@Codice", IDREMOTO.ToString)
            CmdAInsTab3.Parameters.AddWithValue("@CampoA1", AppoggioCodTableA1)
            CmdAInsTab3.Parameters.AddWithValue("@Note1", AnimaleL)
            CmdAInsTab3.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim ReadInsTab3 As MySqlDataAdapter
            ReadInsTab3 = CmdAInsTab3.ExecuteScalar()

            ' The Table03 row is found by its Codice, which is the Fatture ID, together with the
            ' circuit; the first row read supplies the ID.
            SQLLv = "SELECT ID FROM Table03 WHERE Codice=@Codice AND Circuito=@Circuito"

            Dim CmdAInsTab4 As New MySqlCommand(SQLLv, ConOnline, Trans)
            CmdAInsTab4.Parameters.AddWithValue("@Codice", IDREMOTO.ToString)
            CmdAInsTab4.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim Data04 As MySqlDataReader
            Data04 = CmdAInsTab4.ExecuteReader()
            Data04.Read()
            Dim IDTabella As Object = Data04(0)
            Data04.Close()

            ' ARTIVA, first set to the ComboBox6 text, is overwritten with the Table03 ID inside
            ' the same transaction.
            SQLLv = "UPDATE Fatture SET ARTIVA=@ARTIVA WHERE ID=" & IDREMOTO & " AND Circuito=@Circuito"
            Dim CmdAInsTab6 As New MySqlCommand(SQLLv, ConOnline, Trans)
            CmdAInsTab6.Parameters.AddWithValue("@ARTIVA", IDTabella.ToString)
            CmdAInsTab6.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim ReadInsTab6 As MySqlDataAdapter
            ReadInsTab6 = CmdAInsTab6.ExecuteScalar()

            'fine tabella03
        End If
        ' Commit is reached only when every earlier statement succeeded.
        Trans.Commit()
        If ConOnline.State = ConnectionState.Open Then
            ConOnline.Close()
        End If

        ' Immediata is reset only on the successful path; an error leaves it unchanged.
        Immediata = 0

' Control also falls into this block after a success. There Err.Number is 0 and the connection is
' already closed, so nothing further happens.
Errore:  'Codice alternativo, eseguito in caso di errore. 
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line goes to Error.log in the application folder, stamped day/month/year and
            ' hour:minute.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Clearing the handled error lets Resume Next cover the cleanup, so a failing Rollback or
        ' Close is ignored rather than raised to the caller.
        On Error GoTo -1
        On Error Resume Next
        If ConOnline.State = ConnectionState.Open Then
            ' Trans is still Nothing when the failure came before BeginTransaction, and then only
            ' the connection is closed.
            If Trans IsNot Nothing Then Trans.Rollback()
            ConOnline.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the invoice lock flag for the current Circuito on the remote database, using its own
    ''' connection and no transaction.
    ''' </summary>
    Private Sub SbloccaFattureOnline()

        Dim ConnectionStringRemoto = "Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;"
        Dim ConOnline As New MySqlConnection(ConnectionStringRemoto)

        Try

            If ConOnline.State = ConnectionState.Closed Then
                ConOnline.Open()
            End If

            Dim SQLLv As String
            ' Rows are counted first so the UPDATE runs only when the circuit already has a lock
            ' row; no row is created when it is missing.
            SQLLv = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim CmdIdTot As New MySqlCommand(SQLLv, ConOnline)
            CmdIdTot.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim ReadIdTot As MySqlDataReader

            ReadIdTot = CmdIdTot.ExecuteReader()
            ReadIdTot.Read()

            Dim esisteRiga As Integer = CInt(ReadIdTot(0))

            ReadIdTot.Close()

            If esisteRiga > 0 Then
                ' Every row of the circuit is set to Blocco '0', not just one.
                SQLLv = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim CmdInsertTABNumeroFat As New MySqlCommand(SQLLv, ConOnline)
                CmdInsertTABNumeroFat.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim ReadTABNumeroFat As MySqlDataAdapter
                ReadTABNumeroFat = CmdInsertTABNumeroFat.ExecuteScalar()
            End If
            If ConOnline.State = ConnectionState.Open Then
                ConOnline.Close()
            End If


        Catch ex As Exception
            ' The user sees the error number and the form name, and the same details are appended
            ' to Error.log.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Finally
            ' The connection is closed on both the success and the error path.
            ConOnline.Close()
        End Try

    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click


        ' An empty grid is refused because there would be no tax to total.
        If DataGridView1.RowCount <= 0 Then
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim rispo1 As MsgBoxResult = MsgBox("Applicare la riga di fattura 'split payment' ex art.17-ter,DPR n.633/72 ?", MsgBoxStyle.YesNo)
        If rispo1 = MsgBoxResult.No Then
            Exit Sub
        End If
        ' A split-payment line is added only after the user confirms.
        InserireSplitPayment()

    End Sub

    Private Sub InserireSplitPayment()
        inseriscirigaSplitPayment()
        ' sistemadecimali runs last, after the new line and the totals are in place.
        sistemadecimali()
    End Sub


    Private Sub inseriscirigaSplitPayment()

        ' The entry controls are set to the split-payment description with zero values before
        ' inserisciriga is called.
        ComboBox2.Text = ""
        TextBox10.Text = "0"
        ComboBox5.Text = ""
        TextBox11.Text = "IVA a Vs. carico ex art.17-ter,DPR n.633/72"
        TextBox12.Text = "0"
        ComboBox3.Text = "0"
        TextBox14.Text = "0"

        ' The total is taken before inserisciriga, so the new line is not part of the sum. The
        ' Double passes through its string form and back.
        Dim TotDaAggiungere As Double = SommaIva.ToString

        inserisciriga()
        aggiornatotali()
        ' Columns 8 and 9 of the last grid row receive the tax total after aggiornatotali has run.
        Me.DataGridView1.Item(8, DataGridView1.Rows.Count - 1).Value = TotDaAggiungere
        Me.DataGridView1.Item(9, DataGridView1.Rows.Count - 1).Value = TotDaAggiungere


        Me.DataGridView2.Item(3, 0).Value = TotDaAggiungere.ToString

        ' The tax is subtracted from the first cell of DataGridView3: 1220 with a total of 220
        ' becomes 1000.
        Me.DataGridView3.Item(1, 0).Value = (1 * (Me.DataGridView3.Item(1, 0).Value - TotDaAggiungere))

    End Sub

    ''' <summary>
    ''' Adds column 8 minus column 5 over every grid row and returns the sum rounded to two
    ''' decimals.
    ''' </summary>
    Public Function SommaIva() As Double

        Dim AppoggioTot As Double = 0

        For I As Integer = 0 To DataGridView1.RowCount - 1
            ' Each row adds column 8 minus column 5: a row with 122 and 100 adds 22.
            AppoggioTot = AppoggioTot + (DataGridView1.Item(8, I).Value - DataGridView1.Item(5, I).Value)
        Next


        Dim APPOGGIO As String = AppoggioTot.ToString

        Dim VAval3 As Object

        ' A single decimal separator in the text means a decimal part is already present.
        ' Otherwise the separator and "00" are appended.
        If UBound(Split(APPOGGIO, System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)) = 1 Then
            VAval3 = ""
        Else
            VAval3 = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "00"
        End If

        ' Rounding is away from zero, so 0.125 becomes 0.13. The string with its suffix is
        ' converted back to Double on return, so only the number reaches the caller.
        SommaIva = Math.Round(AppoggioTot, 2, MidpointRounding.AwayFromZero).ToString & VAval3

    End Function


    ''' <summary>
    ''' Behaves like Button12; the two handlers differ only in the spacing of the prompt text.
    ''' </summary>
    Private Sub Button13_Click_1(sender As Object, e As EventArgs) Handles Button13.Click


        If DataGridView1.RowCount <= 0 Then
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim rispo2 As MsgBoxResult = MsgBox("Applicare la riga di fattura 'split payment' ex art. 17-ter, DPR n. 633/72 ?", MsgBoxStyle.YesNo)


        If rispo2 = MsgBoxResult.No Then
            Exit Sub
        End If
        InserireSplitPayment()
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged

    End Sub
End Class
