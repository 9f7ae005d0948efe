Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.io

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 0 once an upload completes without error.
    ''' </summary>
    Dim Immediata As Integer

#Region "Fatture On Line"
    Private Sub UpFatturaOnLine()
        Dim nc As Integer
        Dim Sconto1 As String
        Dim D As Double
        Dim nfatt As Integer
        Dim QueryInsert As String
        Dim QUERY As String
        Dim cs As String
        Dim NumeroSped As String
        Dim OrdineF As String
        Dim CodiceD As String
        Dim Aliquota As String
        Dim DataF As String
        Dim app As String
        Dim app3 As String

        Dim connessionestring As String = "Data Source=" & Principale.TextBoxDominioFatture.Text & ";" & _
        "Database=" & Principale.TextBoxDataBaseFatture.Text & ";" & _
        "User=" & Principale.TextBoxUserFatture.Text & ";" & _
        "Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;"
        Dim connessione As New MySql.Data.MySqlClient.MySqlConnection(connessionestring)

        Err.Clear()

        Dim RSNC As MySql.Data.MySqlClient.MySqlDataReader
        Dim cmdnc As MySql.Data.MySqlClient.MySqlCommand

        Dim app2 As String
        Dim Cognome As String
        Dim Nome As String
        Dim Cf As String
        Dim CodiceAssegnatoDalCliente As String
        Dim cmdinsert As MySql.Data.MySqlClient.MySqlCommand
        Dim Rinsert As MySql.Data.MySqlClient.MySqlDataReader
        Dim sql As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim cmd0 As MySql.Data.MySqlClient.MySqlCommand
        Dim Note1 As String
        Dim Note As String

        Dim ContieneIva As String
        Dim cmdnew As MySql.Data.MySqlClient.MySqlCommand
        Dim Rnew As MySql.Data.MySqlClient.MySqlDataReader
        Dim Newitem As Object
        Dim rowup As Integer
        Dim DataAnteprima As String
        Dim riporta As String
        Dim DATOX As String


        ' No transaction wraps these statements, so an error part way leaves the rows inserted so
        ' far in the online database.
        Try

            riporta = ""
            app = ""
            app2 = ""
            app3 = ""
            Cognome = ""
            Nome = ""
            Dim NumerazioneFattura As String
            Cf = ""

            CodiceD = ""
            DataF = ""
            NumeroSped = ""
            OrdineF = ""

            'aprireconnessione

            QUERY = ""
            DataAnteprima = ""

            If connessione.State = ConnectionState.Closed Then

                connessione.Open()

            End If

            If connessione.State = ConnectionState.Closed Then
                connessione.Open()
            End If
            Dim NFATTURAz As Integer
            NFATTURAz = TextBox1.Text

            Dim AnnoF As Integer
            Dim SecF As Integer
            SecF = ComboBox9.Text
            AnnoF = CInt(ComboBox1.Text)

            Dim EffASIGFiscale As String
            Dim EffASIGFiscale2 As String
            EffASIGFiscale = ""
            EffASIGFiscale2 = ""
            ' Builds one NegozioN column per store up to TextBoxNMaxFatture. Only this store's
            ' column gets its own number and the rest get '0'. Example: max 3 and store 2 give
            ' ",Negozio1,Negozio2,Negozio3" and ",'0','2','0'". A max below 1 sends no store
            ' columns, and a store number outside the range gives all '0'.
            For i As Integer = 1 To Int(Principale.TextBoxNMaxFatture.Text)
                EffASIGFiscale = EffASIGFiscale & ",Negozio" & i
                If i = Int(Principale.TextBoxNegozioFatture.Text) Then
                    EffASIGFiscale2 = EffASIGFiscale2 & ",'" & i & "'"
                Else
                    EffASIGFiscale2 = EffASIGFiscale2 & ",'0'"
                End If
            Next

            ' Giorno, Mese and Anno are spliced in as integers. Giorno comes from TextBox1, Mese
            ' from ComboBox9 and Anno from ComboBox1. Non-numeric text already fails when
            ' converted above and goes to Catch. Operazione is fixed to 'MOD', so the edit goes up
            ' as a new Fatture row and existing rows are not updated.
            QueryInsert = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & EffASIGFiscale & ") VALUES (@Numero," & NFATTURAz & "," & SecF & "," & AnnoF & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'MOD'" & EffASIGFiscale2 & ")"
            cmdnc = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
            cmdnc.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            cmdnc.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
            ' Amounts go as text, so decimal commas are turned into points for the database.
            cmdnc.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
            cmdnc.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
            cmdnc.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
            cmdnc.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
            cmdnc.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            cmdnc.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            sql = cmdnc.ExecuteScalar

            ' Note '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            QUERY = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=" & CInt(ComboBox1.Text) & " AND Numerazione=@Numerazione AND Circuito=@Circuito"
            Dim comando_conto As MySql.Data.MySqlClient.MySqlCommand
            Dim data_reader As MySql.Data.MySqlClient.MySqlDataReader
            comando_conto = New MySql.Data.MySqlClient.MySqlCommand(QUERY, connessione)
            comando_conto.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            comando_conto.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            comando_conto.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            ' Only the first matching row is read. If none matches, reading data_reader(0) throws
            ' and the Catch reports it.
            data_reader = comando_conto.ExecuteReader
            data_reader.Read()
            Dim NI As Integer
            NI = data_reader(0)
            data_reader.Close()


            '/////////////////////////////////////////////////////////ARTICOLI 
            'inizio-------------------------------------------------------------------------------

            Dim AppArt As String
            Dim QuantitàApp As String
            Dim ArticoloApp As String
            Dim SconApp As String
            Dim PrezApp As String
            Dim IVAApp As String
            Dim trApp As String
            Dim Val1 As Double
            Dim Val2 As String
            Dim c1 As Double
            Dim c2 As Double
            AppArt = ""
            If AppArt = "0" Then

            End If

            Dim rowcount As Integer
            Dim Sconto As Double
            Dim Descrizione As String
            Dim CodiceF As String
            Dim Un As String
            Dim quand As String
            Dim PrezzoUni As String
            Dim TotaleS As String
            Dim PrezzoMaggiorato As String

            'Anagrafica
            Dim tipofatt
            tipofatt = ""
            If RadioButton1.Checked Then : tipofatt = "R" : Else : tipofatt = "CN" : End If
            QueryInsert = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (" & CStr(NI) & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione,@Circuito)"
            cmdnc = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
            cmdnc.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            cmdnc.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            cmdnc.Parameters.AddWithValue("@Nome", TextBox21.Text)
            cmdnc.Parameters.AddWithValue("@Via", TextBox4.Text)
            cmdnc.Parameters.AddWithValue("@N", TextBox5.Text)
            cmdnc.Parameters.AddWithValue("@CAP", TextBox7.Text)
            cmdnc.Parameters.AddWithValue("@Citta", TextBox3.Text)
            cmdnc.Parameters.AddWithValue("@Piva", TextBox8.Text)
            cmdnc.Parameters.AddWithValue("@CF", TextBox9.Text)
            cmdnc.Parameters.AddWithValue("@Stato", TextBox18.Text)
            cmdnc.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            cmdnc.Parameters.AddWithValue("@Intestazione", tipofatt)
            cmdnc.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            sql = cmdnc.ExecuteScalar

            For rowcount = 0 To DataGridView1.RowCount - 1
                Descrizione = DataGridView1.Rows(rowcount).Cells(3).Value
                CodiceF = DataGridView1.Rows(rowcount).Cells(0).Value
                Un = DataGridView1.Rows(rowcount).Cells(1).Value
                Aliquota = DataGridView1.Rows(rowcount).Cells(2).Value
                quand = DataGridView1.Rows(rowcount).Cells(4).Value
                PrezzoUni = DataGridView1.Rows(rowcount).Cells(6).Value
                TotaleS = DataGridView1.Rows(rowcount).Cells(7).Value
                PrezzoMaggiorato = DataGridView1.Rows(rowcount).Cells(9).Value
                Dim Prezz2 As Double
                Prezz2 = DataGridView1.Rows(rowcount).Cells(6).Value
                ' Grid cells feed columns by position, not by variable name: cell 0 goes to Un, 1
                ' to Quantità, 2 to CODICE, 3 to Descrizione, 4 to PrezzoUni, 6 to AliquotaIVA, 7
                ' to Sconto and 9 to Prez3. Cells 5 and 8 are not uploaded. Keep this mapping in
                ' step with the grid's column order.
                QueryInsert = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3) VALUES (" & CStr(NI) & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@Codice,@Circuito,@Prez3)"

                cmdnc = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
                cmdnc.Parameters.AddWithValue("@Descrizione", Descrizione)
                cmdnc.Parameters.AddWithValue("@Un", CodiceF)
                cmdnc.Parameters.AddWithValue("@Quantita", Un.Replace(",", "."))
                cmdnc.Parameters.AddWithValue("@PrezzoUni", quand.Replace(",", "."))
                ' Prezz2 is a Double whose ToString uses the current culture, so its comma is
                ' turned into a point too.
                cmdnc.Parameters.AddWithValue("@AliquotaIVA", Prezz2.ToString.Replace(",", "."))
                cmdnc.Parameters.AddWithValue("@Sconto", TotaleS.Replace(",", "."))
                cmdnc.Parameters.AddWithValue("@Codice", Aliquota)
                cmdnc.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                cmdnc.Parameters.AddWithValue("@Prez3", PrezzoMaggiorato.Replace(",", "."))
                sql = cmdnc.ExecuteScalar

            Next rowcount

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            'prendere ID fattura
            QUERY = "SELECT max(ID) FROM Fatture WHERE Circuito=@Circuito"
            ' IDF is the newest Fatture ID of this Circuito, taken to be the row inserted above.
            ' This holds only while no other row for the same Circuito is inserted between the two
            ' statements. Otherwise IDF differs from NI and the Table01 and Table03 rows attach to
            ' another invoice.
            Dim IDF As Integer
            cmdnc = New MySql.Data.MySqlClient.MySqlCommand(QUERY, connessione)
            cmdnc.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            RSNC = cmdnc.ExecuteReader
            RSNC.Read()
            IDF = RSNC(0)
            RSNC.Close()

            'descrizione fattura
            ' Anagrafica
            Dim C1FatturaOnline As String
            C1FatturaOnline = TextBox23.Text
            QueryInsert = "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES ('" & IDF & "',@CampoA2,@Circuito)"
            cmd0 = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
            cmd0.Parameters.AddWithValue("@CampoA2", C1FatturaOnline)
            cmd0.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim sql0 As MySql.Data.MySqlClient.MySqlDataAdapter
            sql0 = cmd0.ExecuteScalar

            '''''''''''''''''''Articoli Testata
            If ComboBox6.Visible = True Then
                ' The VAT article row is written only when ComboBox6 is shown. Otherwise ARTIVA
                ' keeps the ComboBox6 text stored by the first insert.
                Dim CodiceAN As String
                Dim NoteAN As String
                CodiceAN = ""
                NoteAN = ""
                Dim QUERY0 As String
                Dim comando_conto0 As MySql.Data.MySqlClient.MySqlCommand
                Dim data_reader0 As MySql.Data.MySqlClient.MySqlDataReader
                CodiceAN = ComboBox6.Text
                ' Swaps typographic apostrophes for plain ones, which also changes the text shown
                ' in TextBox13.
                TextBox13.Text = TextBox13.Text.Replace("’", "'")
                NoteAN = TextBox13.Text
                QueryInsert = "INSERT INTO Table03 (Codice,CampoA1,Note1,Circuito) VALUES ('" & IDF.ToString & "',@CampoA1,@Note1,@Circuito)"
                cmd0 = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
                cmd0.Parameters.AddWithValue("@CampoA1", CodiceAN)
                cmd0.Parameters.AddWithValue("@Note1", NoteAN)
                cmd0.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim sql1 As MySql.Data.MySqlClient.MySqlDataAdapter
                sql1 = cmd0.ExecuteScalar
                'ora mi serve poterlo prendere

                QUERY = "SELECT ID FROM Table03 WHERE Codice='" & CStr(IDF) & "' AND Circuito=@Circuito"
                ' Table03 is looked up by Codice = IDF and the first match is taken.
                comando_conto0 = New MySql.Data.MySqlClient.MySqlCommand(QUERY, connessione)
                comando_conto0.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                data_reader0 = comando_conto0.ExecuteReader
                data_reader0.Read()
                Newitem = data_reader0(0)
                data_reader0.Close()

                ' Replaces the ARTIVA text stored by the first insert with the ID of the new
                ' Table03 row, so Fatture.ARTIVA ends up holding a Table03 ID.
                QueryInsert = "UPDATE Fatture SET ARTIVA='" & Newitem.ToString & "' WHERE ID=" & IDF & " AND Circuito=@Circuito"
                cmd0 = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
                cmd0.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim sql2 As MySql.Data.MySqlClient.MySqlDataAdapter
                sql2 = cmd0.ExecuteScalar
            End If

            If connessione.State = ConnectionState.Open Then : connessione.Close() : End If

            ' Reset only when every statement above has succeeded.
            Immediata = 0
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

                File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If

        Catch

            ' Entering Catch fills Err from the caught exception. The error is shown and appended
            ' to Error.log next to the executable, as day/month/year and hour:minute.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

                File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Clears the lock flag of this Circuito's online invoice register. Only existing
    ''' TABBloccoFatture rows are changed, and when none exists nothing is inserted.
    ''' </summary>
    Private Sub SbloccaFattureOnline()

        Dim connessionestring As String = "Data Source=" & Principale.TextBoxDominioFatture.Text & ";" & _
        "Database=" & Principale.TextBoxDataBaseFatture.Text & ";" & _
        "User=" & Principale.TextBoxUserFatture.Text & ";" & _
        "Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;"
        Dim connessione As New MySql.Data.MySqlClient.MySqlConnection(connessionestring)

        Dim cmdnc As MySql.Data.MySqlClient.MySqlCommand
        Dim QueryInsert As String
        Dim RSNC As MySql.Data.MySqlClient.MySqlDataReader
        Dim NI As Integer
        Dim Sql As MySql.Data.MySqlClient.MySqlDataAdapter
        Try


            If connessione.State = ConnectionState.Closed Then
                connessione.Open()
            End If

            QueryInsert = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            cmdnc = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
            cmdnc.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            RSNC = cmdnc.ExecuteReader
            RSNC.Read()
            NI = RSNC(0)
            RSNC.Close()

            If NI > 0 Then
                QueryInsert = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                cmdnc = New MySql.Data.MySqlClient.MySqlCommand(QueryInsert, connessione)
                cmdnc.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Sql = cmdnc.ExecuteScalar
            End If

            If connessione.State = ConnectionState.Open Then
                connessione.Close()
            End If

        Catch ex As Exception

            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        End Try
    End Sub

#End Region

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' An empty invoice has no VAT to move, so the command is refused.
        If DataGridView1.RowCount <= 0 Then
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Applicare la riga di fattura 'split payment' ex art. 17-ter, DPR n. 633/72 ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then InserireSplitPayment()
    End Sub

    ''' <summary>
    ''' The row is added first so that sistemadecimali runs with it in place.
    ''' </summary>
    Private Sub InserireSplitPayment()
        inseriscirigaSplitPayment()
        sistemadecimali()
    End Sub

    ''' <summary>
    ''' Adds a zero-valued row carrying the split-payment text and puts the invoice's VAT total on
    ''' it. That amount is then taken off the grid 3 total.
    ''' </summary>
    Private Sub inseriscirigaSplitPayment()

        ComboBox2.Text = "" 'Codice Articolo
        TextBox10.Text = "0" 'n° unità misura
        ComboBox5.Text = "" 'Codice Iva
        TextBox11.Text = "IVA a Vs. carico ex art.17-ter,DPR n.633/72" 'Descrizione IVA
        TextBox12.Text = "0" 'Quantità
        ComboBox3.Text = "0" 'Prezzo
        TextBox14.Text = "0" 'Sconto %

        ' Summed before the row is added, so the new row is not part of the VAT total.
        Dim ImpPre As Double = CDbl(SommaIva().ToString)

        inserisciriga()
        aggiornatotali()

        ' Set after aggiornatotali has run, so that call sees the new row with zero in cells 8 and
        ' 9. The last row is taken to be the one inserisciriga just added.
        DataGridView1.Item(8, DataGridView1.Rows.Count - 1).Value = ImpPre
        DataGridView1.Item(9, DataGridView1.Rows.Count - 1).Value = ImpPre

        'here update other datagrids
        DataGridView2.Item(3, 0).Value = ImpPre.ToString
        ' Only the first row of grids 2 and 3 changes. Example: 1220 there with 220 of VAT leaves
        ' 1000.
        DataGridView3.Item(1, 0).Value = 1 * (DataGridView3.Item(1, 0).Value - ImpPre)

    End Sub

    ''' <summary>
    ''' Returns the VAT of the whole invoice: the sum over all rows of cell 8 minus cell 5, rounded
    ''' to two places away from zero.
    ''' </summary>
    Public Function SommaIva() As Double

        Dim riga As Integer
        Dim i As Integer
        Dim c As Double = 0

        'here sum
        For i = 0 To DataGridView1.RowCount - 1
            c += DataGridView1.Item(8, i).Value - DataGridView1.Item(5, i).Value
        Next

        Dim AppC As String
        ' Counts the decimal commas in c's current-culture text, so 123,5 gives 1.
        AppC = UBound(Split(c.ToString, ",")) 'se c vales ad es 123, AppC sarà 0
        Dim BC As String = ""

        If AppC = 1 Then

        Else
            BC = ",00"
        End If

        Dim vendi As Double

        ' Rounds to two places and appends ",00" when c had no decimal comma, then converts the
        ' text back to Double. Reading the comma as the decimal separator needs a comma-decimal
        ' culture. Example: c = 123 gives "123,00", read back as 123; c = 45,678 gives "45,68",
        ' read back as 45.68.
        vendi = Math.Round(c, 2, MidpointRounding.AwayFromZero).ToString & BC

        Return vendi
    End Function

End Class
