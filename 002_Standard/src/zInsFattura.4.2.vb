' Saves the invoice on this form to the online MySQL database and manages the online invoice lock
' and the split-payment row. UpFatturaOnLine runs its writes in order on one connection: the
' Fatture header first, then a read of the new row's ID, which ties the customer row, every grid
' line and the Table01 and Table03 rows to that invoice. SbloccaFattureOnline clears the Blocco
' flag for the current circuit. Button12_Click checks the grid and asks for confirmation before
' calling InserireSplitPayment, which reads the VAT total from SommaIva before it adds the
' split-payment row and adjusts the totals grids.
Imports MySql.Data.MySqlClient

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    Private Sub UpFatturaOnLine()
        Dim MyConnection1 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Dim ad As MySqlDataAdapter
        Dim ad3 As MySqlDataAdapter
        Dim ad4 As MySqlDataAdapter
        Dim DataScadenza As Date
        Dim rs2 As MySqlDataReader
        ' Any runtime error jumps to Errore. A normal run also falls through to that label, but
        ' Err.Number is then 0, so only the final connection check runs.
        On Error GoTo Errore
        Dim acconto As String
        Dim Pagamento, Note1 As String
        Pagamento = ""
        Note1 = ""
        acconto = ""
        Dim Sql1 As String
        Dim Sql4 As String
        Dim Sql5 As String
        Dim FatturaCorrente As Integer
        Dim NumeroFattura As Integer
        Dim Var As String
        'APRO connessione
        If MyConnection1.State = ConnectionState.Closed Then
            MyConnection1.Open()
        End If
        ' If the first Open succeeded, this second check does nothing.
        If MyConnection1.State = ConnectionState.Closed Then
            MyConnection1.Open()
        End If
        FatturaCorrente = CInt(TextBox1.Text)
        DataScadenza = CDate(TextBox2.Text)
        Dim giorno As Integer = DataScadenza.Day
        Dim mese As Integer = DataScadenza.Month
        Dim Anno As Integer = DataScadenza.Year
        Dim NomiCampinv As String
        Dim ValoriCampinv As String
        NomiCampinv = ""
        ValoriCampinv = ""
        ' Builds one NegozioN column for each shop from 1 to TextBoxNMaxFatture. The current
        ' shop's column gets its own number and every other column gets '0'. For example, NMax=3
        ' and Negozio=2 give ",Negozio1,Negozio2,Negozio3" and ",'0','2','0'".
        For I = 1 To CInt(Int(Principale.TextBoxNMaxFatture.Text))
            NomiCampinv = NomiCampinv & "," & "Negozio" & CStr(I)
            If I = Int(Principale.TextBoxNegozioFatture.Text) Then
                ValoriCampinv = ValoriCampinv & "," & "'" & CStr(I) & "'"
            Else
                ValoriCampinv = ValoriCampinv & "," & "'0'"
            End If
        Next I
        'INSERISCO ANCHE SE E' UN UPDATE PER GESTIRE IL CASO PARTICOLARE DI ORIGINE FALSA DA AGENTE O MONTATORE DA UPDATE
        Sql1 = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione"
        Sql1 = Sql1 & NomiCampinv
        ' The Negozio values come straight after the literal 'INS'. This matches the column list,
        ' where the Negozio names follow Operazione, so both lists must stay in the same order.
        Sql1 = Sql1 & ",iva1,iva2,iva3,iva4) VALUES (@Numero,@Giorno,@Mese,@Anno,@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'INS'" & ValoriCampinv & ",@iva1,@iva2,@iva3,@iva4)"
        Dim sqlCmd As New MySqlCommand(Sql1, MyConnection1)
        sqlCmd.Parameters.AddWithValue("@Numero", TextBox1.Text)
        sqlCmd.Parameters.AddWithValue("@Giorno", giorno)
        sqlCmd.Parameters.AddWithValue("@Mese", mese)
        sqlCmd.Parameters.AddWithValue("@Anno", Anno)
        sqlCmd.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        ' Amounts typed with a decimal comma are sent with a dot, so "12,50" becomes "12.50".
        sqlCmd.Parameters.AddWithValue("@ST", TextBox15.Text.Replace(",", "."))
        sqlCmd.Parameters.AddWithValue("@SIN", TextBox16.Text.Replace(",", "."))
        sqlCmd.Parameters.AddWithValue("@SIM", TextBox17.Text.Replace(",", "."))
        sqlCmd.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        sqlCmd.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        sqlCmd.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        sqlCmd.Parameters.AddWithValue("@iva1", Principale.IVA1.Text)
        sqlCmd.Parameters.AddWithValue("@iva2", Principale.IVA2.Text)
        sqlCmd.Parameters.AddWithValue("@iva3", Principale.IVA3.Text)
        sqlCmd.Parameters.AddWithValue("@iva4", Principale.IVA4.Text)
        ad4 = sqlCmd.ExecuteScalar

        'ritorno l'id della fattura inserita (SERVE SOPRATTUTTO PER IL CASO UPDATE E AGENTE)
        Sql5 = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione AND Circuito=@Circuito"
        Dim CmdRit As New MySqlCommand(Sql5, MyConnection1)
        CmdRit.Parameters.AddWithValue("@Numero", TextBox1.Text)
        CmdRit.Parameters.AddWithValue("@Anno", Anno)
        CmdRit.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        CmdRit.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        ' Only the first row returned is read. The query has no ORDER BY, so if several rows
        ' match, the query does not decide which ID is used. If no row matches, Item(0) raises an
        ' error and control goes to Errore before any child rows are written.
        rs2 = CmdRit.ExecuteReader()
        rs2.Read()
        FatturaCorrente = CInt(rs2.Item(0))
        rs2.Close()

        Var = ""

        ' Intestazione is saved as "R" when RadioButton1 is checked and as "CN" otherwise.
        If RadioButton1.Checked = True Then
            Var = "R"
        Else
            Var = "CN"
        End If
        Sql4 = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione,@Circuito)"
        Dim sqlCmd4 As New MySqlCommand(Sql4, MyConnection1)
        sqlCmd4.Parameters.AddWithValue("@Fattura", FatturaCorrente)
        sqlCmd4.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
        sqlCmd4.Parameters.AddWithValue("@Cognome", TextBox19.Text)
        sqlCmd4.Parameters.AddWithValue("@Nome", TextBox21.Text)
        sqlCmd4.Parameters.AddWithValue("@Via", TextBox4.Text)
        sqlCmd4.Parameters.AddWithValue("@N", TextBox5.Text)
        sqlCmd4.Parameters.AddWithValue("@CAP", TextBox7.Text)
        sqlCmd4.Parameters.AddWithValue("@Citta", TextBox3.Text)
        sqlCmd4.Parameters.AddWithValue("@Piva", TextBox8.Text)
        sqlCmd4.Parameters.AddWithValue("@CF", TextBox9.Text)
        sqlCmd4.Parameters.AddWithValue("@Stato", TextBox18.Text)
        sqlCmd4.Parameters.AddWithValue("@Provincia", TextBox22.Text)
        sqlCmd4.Parameters.AddWithValue("@Intestazione", Var)
        sqlCmd4.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        ad3 = sqlCmd4.ExecuteScalar

        Dim Descrizione, Codice, UM, Quantita, Prezzo, Sconto As String
        Dim PrezzoLog As String
        Dim PrezzoIn As String
        Dim ScontoTemp As Double

        Dim RigheFatturanValenti As MySqlDataAdapter
        ' Each grid row becomes one ContenutoFattura row under the invoice ID. Columns map as 0
        ' Un, 1 Quantità, 2 CODICE, 3 Descrizione, 4 PrezzoUni, 7 Sconto and 9 Prez3. Column 6 is
        ' read into Prezzo but is used only for ScontoTemp.
        For i = 0 To DataGridView1.RowCount - 1
            Descrizione = CStr(DataGridView1.Rows(i).Cells(3).Value)
            UM = CStr(DataGridView1.Rows(i).Cells(0).Value)
            Quantita = CStr(DataGridView1.Rows(i).Cells(1).Value)
            Codice = CStr(DataGridView1.Rows(i).Cells(2).Value)
            PrezzoIn = CStr(DataGridView1.Rows(i).Cells(4).Value)
            Prezzo = CStr(DataGridView1.Rows(i).Cells(6).Value)
            Sconto = CStr(DataGridView1.Rows(i).Cells(7).Value)
            PrezzoLog = CStr(DataGridView1.Rows(i).Cells(9).Value)
            ' Column 6 divided by 100 is sent as AliquotaIVA, so 22 becomes 0.22. Replacing the
            ' comma keeps the dot form when the culture writes "0,22".
            ScontoTemp = CDbl(DataGridView1.Rows(i).Cells(6).Value / 100)
            Sql1 = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@Codice,@Circuito,@Prez3)"
            Dim sqlCmd1 As New MySqlCommand(Sql1, MyConnection1)
            sqlCmd1.Parameters.AddWithValue("@Fattura", FatturaCorrente)
            sqlCmd1.Parameters.AddWithValue("@Descrizione", Descrizione)
            sqlCmd1.Parameters.AddWithValue("@Un", UM)
            sqlCmd1.Parameters.AddWithValue("@Quantita", Quantita.Replace(",", "."))
            sqlCmd1.Parameters.AddWithValue("@PrezzoUni", PrezzoIn.Replace(",", "."))
            sqlCmd1.Parameters.AddWithValue("@AliquotaIVA", ScontoTemp.ToString.Replace(",", "."))
            sqlCmd1.Parameters.AddWithValue("@Sconto", Sconto.Replace(",", "."))
            sqlCmd1.Parameters.AddWithValue("@Codice", Codice)
            sqlCmd1.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            sqlCmd1.Parameters.AddWithValue("@Prez3", PrezzoLog.Replace(",", "."))
            RigheFatturanValenti = sqlCmd1.ExecuteScalar
        Next i


        ' Table01, Table03 and the ARTIVA update below use FatturaCorrente as the invoice
        ' reference, as the customer and line rows do.
        NumeroFattura = FatturaCorrente

        Dim ValCampo1 As String

        ' Table01 links TextBox23's text to the invoice ID, saved as text in CampoA1.
        ValCampo1 = TextBox23.Text

        Sql5 = "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES (@CampoA1,@CampoA2,@Circuito)"
        Dim sqlCmd5 As New MySqlCommand(Sql5, MyConnection1)
        sqlCmd5.Parameters.AddWithValue("@CampoA1", NumeroFattura.ToString)
        sqlCmd5.Parameters.AddWithValue("@CampoA2", ValCampo1)
        sqlCmd5.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        ad = sqlCmd5.ExecuteScalar
        'salvo la foto se presente se il il puntatore e' un fornitore (ComboBox6.visible = TRUE)
        If ComboBox6.Visible = True Then
            Dim NomeFoto As String = ""
            Dim Note As String = ""
            NomeFoto = ComboBox6.Text
            ' Typographic apostrophes are turned into plain ones, both in the saved note and in
            ' the text box on screen.
            TextBox13.Text = TextBox13.Text.Replace("’", "'")
            Note = TextBox13.Text

            Sql5 = "INSERT INTO Table03 (Codice,CampoA1,Note1,Circuito) VALUES (@Codice,@CampoA1,@Note1,@Circuito)"
            Dim sqlCmd4F As New MySqlCommand(Sql5, MyConnection1)
            sqlCmd4F.Parameters.AddWithValue("@Codice", NumeroFattura.ToString)
            sqlCmd4F.Parameters.AddWithValue("@CampoA1", NomeFoto)
            sqlCmd4F.Parameters.AddWithValue("@Note1", Note)
            sqlCmd4F.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            ad = sqlCmd4F.ExecuteScalar

            'ritorna l'ID del fornitore
            Sql5 = "SELECT ID FROM Table03 WHERE Codice=@Codice AND Circuito=@Circuito"
            Dim CmdRit2 As New MySqlCommand(Sql5, MyConnection1)
            CmdRit2.Parameters.AddWithValue("@Codice", NumeroFattura.ToString)
            CmdRit2.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            rs2 = CmdRit2.ExecuteReader()
            ' Like the Fatture lookup, this reads the first Table03 row matching this Codice and
            ' circuit. If there is none, it fails into Errore and ARTIVA is left unchanged.
            rs2.Read()
            Dim TempID As Object
            TempID = rs2.Item(0)
            rs2.Close()
            'aggiorna il campo arti0va della fattura con l'id del fornitore
            Sql5 = "UPDATE Fatture SET ARTIVA=@ARTIVA WHERE ID=@ID AND Circuito=@Circuito"
            Dim Cmd As New MySqlCommand(Sql5, MyConnection1)
            Cmd.Parameters.AddWithValue("@ARTIVA", TempID.ToString)
            ' NumeroFattura holds the Fatture ID read back earlier, so ID=@ID targets the row
            ' inserted above.
            Cmd.Parameters.AddWithValue("@ID", NumeroFattura)
            Cmd.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            ad = Cmd.ExecuteScalar
        End If

        If MyConnection1.State = ConnectionState.Open Then
            MyConnection1.Close()
        End If

        Immediata = 0
Errore:
        ' A nonzero Err.Number counts as True, so this block runs only after a real error.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PERCORSO As String = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the application folder, in the form "d/m/yyyy
            ' Ora:h:m - Error Number: ... Line: ... in Form ... - Descrizione Tecnica: ...".
            System.IO.File.AppendAllText(PERCORSO, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Closes the connection when an error has left it open. After a normal run it is already
        ' closed and this does nothing.
        If MyConnection1.State <> ConnectionState.Closed Then
            MyConnection1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the lock for the current circuit: it counts the circuit's rows in TABBloccoFatture
    ''' and, when there is at least one, sets Blocco to '0' on all of them. Errors are shown and
    ''' logged, and Finally closes the connection on every path.
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        'CONNESSIONE ONLINE
        Dim ConnessioneOnline As New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Dim ad2 As MySqlDataAdapter
        Dim rs2 As MySqlDataReader

        Try
            If ConnessioneOnline.State = ConnectionState.Closed Then
                ConnessioneOnline.Open()
            End If

            Dim Risultato As Integer
            Dim CriterioRicerca As Object
            CriterioRicerca = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim sqlCmd As New MySqlCommand(CriterioRicerca, ConnessioneOnline)
            sqlCmd.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            rs2 = sqlCmd.ExecuteReader()
            rs2.Read()
            Risultato = CInt(rs2.Item(0))
            rs2.Close()

            ' A count of 0 skips the UPDATE, so no lock row is created here for a circuit that has
            ' none.
            If Risultato > 0 Then
                CriterioRicerca = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim Agg As MySqlCommand
                Agg = New MySqlCommand(CriterioRicerca, ConnessioneOnline)
                Agg.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                ad2 = Agg.ExecuteScalar
            End If

            If ConnessioneOnline.State = ConnectionState.Open Then
                ConnessioneOnline.Close()
            End If

        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PERCORSO As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(PERCORSO, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Finally
            If ConnessioneOnline.State <> ConnectionState.Closed Then
                ConnessioneOnline.Close()
            End If
        End Try
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        ' The split-payment row is built from the VAT of the existing rows, so an empty grid is
        ' refused.
        If DataGridView1.RowCount <= 0 Then
            'non si può applicare il comando se la fattura è vuota
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
        Else
            If MsgBox("Applicare la riga di fattura 'split payment' ex art.17-ter,DPR n.633/72 ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                InserireSplitPayment()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the split-payment row, then calls sistemadecimali after the new row and totals are in
    ''' place.
    ''' </summary>
    Private Sub InserireSplitPayment()
        'inserisci riga di split payment== vuoto
        inseriscirigaSplitPayment()
        'sistema decimali
        sistemadecimali()
    End Sub

    ''' <summary>
    ''' Fills the entry controls with a zero-quantity, zero-price description row and adds it
    ''' through inserisciriga. It then sets the row's columns 8 and 9 to the VAT total and lowers
    ''' the total by the same amount.
    ''' </summary>
    Private Sub inseriscirigaSplitPayment()

        ComboBox2.Text = ""
        TextBox10.Text = "0"
        ComboBox5.Text = ""
        TextBox11.Text = "IVA a Vs. carico ex art.17-ter,DPR n.633/72"
        TextBox12.Text = "0"
        ComboBox3.Text = "0"
        TextBox14.Text = "0"

        ' The VAT total is taken before inserisciriga, so the new row's own columns 8 and 5 do not
        ' count in the sum.
        Dim iva As Double = SommaIva().ToString

        inserisciriga()

        aggiornatotali()

        'DOPO AVER INSERITO LA RIGA DI RADDOPPIO INTESTAZIONE
        DataGridView1.Item(8, DataGridView1.Rows.Count - 1).Value = iva
        ' Both columns 8 and 9 of the new last row get the VAT total. If existing rows hold 22 of
        ' VAT, both cells become 22.
        DataGridView1.Item(9, DataGridView1.Rows.Count - 1).Value = iva

        DataGridView2.Item(3, 0).Value = iva.ToString

        ' Subtracts the VAT from the total in DataGridView3's first row. For example, a total of
        ' 122 with iva 22 becomes 100.
        DataGridView3.Item(1, 0).Value = 1 * (DataGridView3.Item(1, 0).Value - iva)


    End Sub



    ''' <summary>
    ''' Returns the VAT of all grid rows as the sum of column 8 minus column 5 for each row, rounded
    ''' to two decimals with halves away from zero. An empty grid gives 0.
    ''' </summary>
    Function SommaIva() As Double
        Dim somma As Double = 0
        Dim Genera As Object

        For Riga = 0 To DataGridView1.RowCount - 1
            somma = somma + (CDbl(DataGridView1.Item(8, Riga).Value - DataGridView1.Item(5, Riga).Value))
        Next

        Dim My_Array() As String

        ' With a culture that writes decimals with a comma, a whole sum such as 12 has no comma,
        ' splits into one element and gets ",00" added, giving "12,00", which parses as 12. A sum
        ' such as 12.5 is written "12,5", splits into two parts, has nothing added and parses as
        ' 12.5.
        My_Array = Split(somma.ToString, ",", -1, CompareMethod.Binary)
        If UBound(My_Array, 1) = 1 Then
            Genera = ""
        Else
            Genera = ",00"
        End If

        SommaIva = CDbl(Math.Round(somma, 2, MidpointRounding.AwayFromZero).ToString & Genera)

    End Function

End Class
