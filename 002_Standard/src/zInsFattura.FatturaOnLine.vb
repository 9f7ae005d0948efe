' Handles part of the invoice entry form: keeping the customer-type choice in step with the name
' fields, letting the user raise the invoice number, adding a split-payment line, and writing the
' finished invoice to a remote MySQL database. UpFatturaOnLine reads the form and grid and inserts
' the invoice header. It then reads back the header's row ID and uses it as the key for the
' customer, line-item, notes and optional ARTIVA rows, all inside one transaction. The radio
' button left checked by TextBox21_TextChanged decides the Intestazione code that UpFatturaOnLine
' stores. Connection settings and the circuit code come from text boxes on Principale, and every
' remote query filters or tags rows with that circuit.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zInsFattura
    Inherits Form

    ''' <summary>
    ''' Runs only when TextBox21 changes. With TextBox20, TextBox19 and TextBox21 all filled, the
    ''' picture, label and both radio buttons appear so the user can choose. With TextBox20 filled
    ''' but TextBox19 or TextBox21 empty they are hidden and RadioButton1 is forced on. With
    ''' TextBox20 empty they are hidden and RadioButton2 is forced on.
    ''' </summary>
    Private Sub TextBox21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub
    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub
    ''' <summary>
    ''' Asks for a new invoice number, showing the current one as the box title. A valid integer is
    ''' kept only if it is larger than TextBox1's value: with 15 shown, 20 replaces it and 10 is
    ''' ignored without a message. Text that is not an integer, including the empty string InputBox
    ''' returns on Cancel, shows the error message.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim i As String = InputBox("Numero Fattura", Me.TextBox1.Text, "")
        If Integer.TryParse(i, NewNum) Then
            If NewNum > Int(Me.TextBox1.Text) Then
                Me.TextBox1.Text = NewNum
            End If
        Else
            MsgBox("Immissione errata!", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Explains how to add rows when the user clicks a grid that has none.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto " & Chr(34) & "inserisci riga" & Chr(34) & ".", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Saves the invoice on the form as one MySQL transaction. On success Immediata is reset to 0;
    ''' on any error the transaction is rolled back and the error is shown and logged.
    ''' </summary>
    Private Sub UpFatturaOnLine()
        Dim ConnessioneExp As MySqlConnection
        Dim cmdexp, cmdexpUp As MySqlCommand
        Dim NumFatt, mod1, m1Arti, CKKodex As String
        Dim PrezzInk, PreKod, PrezInk3 As String
        Dim datimysql As MySqlDataReader
        Dim da1exp, da1expup As MySqlDataAdapter
        Dim giorno, mese, anno As Integer
        Dim ris As Date
        ' A new connection is built from Principale's text boxes on each call and is closed on
        ' both the success and the error exit.
        ConnessioneExp = New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        ' Any error from here on jumps to okexx, where the open transaction is rolled back and the
        ' connection is closed.
        Dim Trans As MySqlTransaction = Nothing
        On Error GoTo okexx
        NumFatt = ""
        CKKodex = ""
        mod1 = ""
        CKKodex = ""
        m1Arti = ""
        m1Arti = ""
        mod1 = ""
        m1Arti = ""
        Dim MeseKodex As String
        'Codice per OnLine
        '------------------------------------
        Dim strdatimysq, OnlineStr As String
        Dim numup As Integer
        '------------------------------------
        If ConnessioneExp.State = ConnectionState.Closed Then
            ConnessioneExp.Open()
        End If
        If ConnessioneExp.State = ConnectionState.Closed Then
            ConnessioneExp.Open()
        End If
        numup = 0
        Dim mys2 As Integer
        ' mys2 first holds the invoice number typed in TextBox1 and is overwritten with the
        ' header's ID after the insert. TextBox2 must hold a date the current culture can convert,
        ' otherwise the conversion error goes to okexx.
        mys2 = Me.TextBox1.Text
        ris = Me.TextBox2.Text
        giorno = ris.Day()
        mese = ris.Month()
        anno = ris.Year()
        Dim negoz, valnegoz As Object
        negoz = ""
        valnegoz = ""
        ' Builds one NegozioN column per shop up to TextBoxNMaxFatture and marks only the current
        ' shop with its own number. Example: max 3 and shop 2 give columns
        ' ",Negozio1,Negozio2,Negozio3" and values ",'0','2','0'". A shop number outside that
        ' range leaves every column at '0'.
        For ricerca As Integer = 1 To Int(Principale.TextBoxNMaxFatture.Text)
            negoz = negoz & ",Negozio" & ricerca & ""
            If ricerca = Int(Principale.TextBoxNegozioFatture.Text) Then
                valnegoz = valnegoz & ",'" & ricerca & "'"
            Else
                valnegoz = valnegoz & ",'0'"
            End If
        Next
        strdatimysq = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & negoz & ",iva1,iva2,iva3,iva4) VALUES (" & mys2 & "," & giorno & "," & mese & "," & anno & ",@Pagamento,@ST,@SIN,@SIM,@ARTIVA,@Numerazione,@Circuito,'INS'" & valnegoz & ",@iva1,@iva2,@iva3,@iva4)"
        ' Every command from here to Commit runs on this transaction, so a failure in any later
        ' insert also removes the header.
        Trans = ConnessioneExp.BeginTransaction()
        cmdexp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
        cmdexp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        cmdexp.Parameters.AddWithValue("@iva1", Principale.IVA1.Text)
        cmdexp.Parameters.AddWithValue("@iva2", Principale.IVA2.Text)
        cmdexp.Parameters.AddWithValue("@iva3", Principale.IVA3.Text)
        cmdexp.Parameters.AddWithValue("@iva4", Principale.IVA4.Text)
        cmdexp.Parameters.AddWithValue("@Pagamento", Me.ComboBox4.Text)
        ' Amounts are sent with the comma turned into a dot, so "12,50" becomes "12.50".
        cmdexp.Parameters.AddWithValue("@ST", Me.TextBox15.Text.Replace(",", "."))
        cmdexp.Parameters.AddWithValue("@SIN", Me.TextBox16.Text.Replace(",", "."))
        cmdexp.Parameters.AddWithValue("@SIM", Me.TextBox17.Text.Replace(",", "."))
        cmdexp.Parameters.AddWithValue("@ARTIVA", Me.ComboBox6.Text)
        cmdexp.Parameters.AddWithValue("@Numerazione", Me.ComboBox7.Text)
        da1exp = cmdexp.ExecuteScalar()
        ' The new header is found by invoice number, year, numbering and circuit. If no row
        ' matches, reading column 0 raises an error and the whole save is rolled back.
        cmdexpUp = New MySqlCommand("SELECT ID FROM Fatture WHERE Numero=" & mys2 & " AND Anno=" & anno & " AND Numerazione=@Numerazione AND Circuito=@Circuito", ConnessioneExp, Trans)
        cmdexpUp.Parameters.AddWithValue("@Numerazione", Me.ComboBox7.Text)
        cmdexpUp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        datimysql = cmdexpUp.ExecuteReader()
        datimysql.Read()
        '----------------------
        mys2 = datimysql(0)
        datimysql.Close()
        MeseKodex = ""
        If MeseKodex = "0" Then
            'KODEX OFF LINE
        End If
        '---------------------
        Dim Cient_Part As Object
        Cient_Part = ""
        ' R or CN follows the radio button left checked by TextBox21_TextChanged.
        If RadioButton1.Checked = True Then
            Cient_Part = "R"
        Else
            Cient_Part = "CN"
        End If
        strdatimysq = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (" & mys2 & ",@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,'" & Cient_Part & "',@Circuito)"
        cmdexp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
        cmdexp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        cmdexp.Parameters.AddWithValue("@RagSociale", Me.TextBox20.Text)
        cmdexp.Parameters.AddWithValue("@Cognome", Me.TextBox19.Text)
        cmdexp.Parameters.AddWithValue("@Nome", Me.TextBox21.Text)
        cmdexp.Parameters.AddWithValue("@Via", Me.TextBox4.Text)
        cmdexp.Parameters.AddWithValue("@N", Me.TextBox5.Text)
        cmdexp.Parameters.AddWithValue("@CAP", Me.TextBox7.Text)
        cmdexp.Parameters.AddWithValue("@Citta", Me.TextBox3.Text)
        cmdexp.Parameters.AddWithValue("@Piva", Me.TextBox8.Text)
        cmdexp.Parameters.AddWithValue("@CF", Me.TextBox9.Text)
        cmdexp.Parameters.AddWithValue("@Stato", Me.TextBox18.Text)
        cmdexp.Parameters.AddWithValue("@Provincia", Me.TextBox22.Text)
        da1expup = cmdexp.ExecuteScalar()
        '---------------
        For num As Integer = 0 To DataGridView1.RowCount - 1
            Dim sconto As Double
            CKKodex = DataGridView1.Rows(num).Cells(3).Value
            m1Arti = DataGridView1.Rows(num).Cells(0).Value
            PreKod = DataGridView1.Rows(num).Cells(1).Value
            mod1 = DataGridView1.Rows(num).Cells(2).Value
            NumFatt = DataGridView1.Rows(num).Cells(4).Value
            MeseKodex = DataGridView1.Rows(num).Cells(6).Value
            PrezzInk = DataGridView1.Rows(num).Cells(7).Value
            PrezInk3 = DataGridView1.Rows(num).Cells(9).Value
            ' A value of 22 in column 6 becomes 0.22. Its text may carry a comma under a
            ' comma-decimal culture, which the Replace below turns into a dot.
            sconto = DataGridView1.Rows(num).Cells(6).Value / 100
            strdatimysq = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3) VALUES (" & mys2 & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@Codice,@Circuito,@Prez3)"
            cmdexpUp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
            cmdexpUp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            cmdexpUp.Parameters.AddWithValue("@Descrizione", CKKodex)
            cmdexpUp.Parameters.AddWithValue("@Un", m1Arti)
            ' An empty cell gives Nothing, and calling Replace on it raises an error that rolls
            ' the whole invoice back.
            cmdexpUp.Parameters.AddWithValue("@Quantita", PreKod.Replace(",", "."))
            cmdexpUp.Parameters.AddWithValue("@PrezzoUni", NumFatt.Replace(",", "."))
            cmdexpUp.Parameters.AddWithValue("@AliquotaIVA", sconto.ToString().Replace(",", "."))
            cmdexpUp.Parameters.AddWithValue("@Sconto", PrezzInk.Replace(",", "."))
            cmdexpUp.Parameters.AddWithValue("@Codice", mod1)
            cmdexpUp.Parameters.AddWithValue("@Prez3", PrezInk3.Replace(",", "."))
            da1exp = cmdexpUp.ExecuteScalar()
        Next
        ' The notes row and the ARTIVA update are keyed to the ID read back above, the same one
        ' the line items use.
        Dim MaxFattExp As Integer = mys2
        Dim Note1 As String
        Note1 = Me.TextBox23.Text()
        ' The note from TextBox23 goes to Table01, with the invoice ID written as a quoted string
        ' in CampoA1.
        strdatimysq = "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES ('" & MaxFattExp & "',@CampoA2,@Circuito)"
        cmdexpUp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
        cmdexpUp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
        cmdexpUp.Parameters.AddWithValue("@CampoA2", Note1)
        da1expup = cmdexpUp.ExecuteScalar()
        ' Only when ComboBox6 is shown is a Table03 row written, and the header's ARTIVA then
        ' changes from the combo text to that row's ID.
        If ComboBox6.Visible = True Then
            Dim MaxArti, mod2, Arti11 As String
            MaxArti = ""
            Arti11 = ""
            MaxArti = ComboBox6.Text
            ' Typographic apostrophes become straight ones, and the change is also written back
            ' into TextBox13.
            TextBox13.Text = TextBox13.Text.Replace("’", "'")
            Arti11 = TextBox13.Text
            strdatimysq = "INSERT INTO Table03 (Codice,CampoA1,Note1,Circuito) VALUES ('" & MaxFattExp.ToString() & "',@CampoA1,@Note1,@Circuito)"
            cmdexpUp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
            cmdexpUp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            cmdexpUp.Parameters.AddWithValue("@CampoA1", MaxArti)
            cmdexpUp.Parameters.AddWithValue("@Note1", Arti11)
            da1expup = cmdexpUp.ExecuteScalar()
            Dim codArtiva As Object
            ' The new Table03 row is looked up by its Codice, which holds the invoice ID, together
            ' with the circuit.
            strdatimysq = "SELECT ID FROM Table03 WHERE Codice='" & MaxFattExp & "' AND Circuito=@Circuito"
            cmdexpUp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
            cmdexpUp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            datimysql = cmdexpUp.ExecuteReader()
            datimysql.Read()
            codArtiva = datimysql(0)
            datimysql.Close()
            '----------------------------------------------

            strdatimysq = "UPDATE Fatture SET ARTIVA=@ARTIVA WHERE ID=" & MaxFattExp & " AND Circuito=@Circuito"
            ' Replaces the ARTIVA value stored by the header insert with the Table03 ID just read.
            cmdexpUp = New MySqlCommand(strdatimysq, ConnessioneExp, Trans)
            cmdexpUp.Parameters.AddWithValue("@ARTIVA", codArtiva.ToString())
            cmdexpUp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            da1expup = cmdexpUp.ExecuteScalar()
        End If
        ' Commit is reached only after every insert has succeeded, and Immediata is reset only on
        ' this path.
        Trans.Commit()
        If ConnessioneExp.State = ConnectionState.Open Then
            ConnessioneExp.Close()
        End If
        Immediata = 0
        Exit Sub
' Reached only through On Error, because the success path leaves with Exit Sub first.
okexx:
        If Err.Number <> 0 Then
            ' Shows the error, then appends a line to Error.log in the startup folder. The line
            ' holds day/month/year, hour:minute, the error number, its line and its description.
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nbfile As String
            nbfile = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(nbfile, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        ' GoTo -1 ends the active error state so the Resume Next that follows takes effect. From
        ' here a failing rollback or close is ignored instead of raising again.
        On Error GoTo -1
        On Error Resume Next
        If ConnessioneExp.State = ConnectionState.Open Then
            ' Rollback is attempted only while the connection is open and a transaction exists. An
            ' error before BeginTransaction leaves Trans as Nothing.
            If Trans IsNot Nothing Then Trans.Rollback()
            ConnessioneExp.Close()
        End If
    End Sub
    ''' <summary>
    ''' Clears the invoice lock for the current circuit: if TABBloccoFatture has any row for it, all
    ''' those rows get Blocco '0'. This runs without a transaction, and errors are shown and logged
    ''' as in UpFatturaOnLine.
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        Dim ConnessioneExp As MySqlConnection
        Dim cmdexp As MySqlCommand
        Dim datimysql As MySqlDataReader
        Dim strdatimysq As Object
        Dim numup As Integer
        Dim da1exp1234 As MySqlDataAdapter
        ConnessioneExp = New MySqlConnection("Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Try
            If ConnessioneExp.State = ConnectionState.Closed Then
                ConnessioneExp.Open()
            End If
            strdatimysq = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            cmdexp = New MySqlCommand(strdatimysq, ConnessioneExp)
            cmdexp.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            datimysql = cmdexp.ExecuteReader()
            datimysql.Read()
            ' numup is the row count for the circuit, and with zero no UPDATE is sent.
            numup = datimysql(0)
            datimysql.Close()
            If numup > 0 Then
                strdatimysq = "UPDATE TABBloccoFatture SET Blocco='0'" & " WHERE Circuito=@Circuito"
                Dim cmdexp1234 As New MySqlCommand(strdatimysq, ConnessioneExp)
                cmdexp1234.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim da1exp12341 As MySqlDataAdapter = cmdexp1234.ExecuteScalar()
            End If
            If ConnessioneExp.State = ConnectionState.Open Then
                ConnessioneExp.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim nbfile As String
            nbfile = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(nbfile, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Finally
            ' Runs on every path, so the connection is closed even when Open or a query failed.
            ConnessioneExp.Close()
        End Try
    End Sub
#Region "Split Payment"
    ''' <summary>
    ''' Split payment is offered only for a grid with rows, and only after the user confirms.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If DataGridView1.RowCount > 0 Then
            If MsgBox("Applicare la riga di fattura 'split payment' ex art.17-ter,DPR n.633/72 ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                InserireSplitPayment()
            Else

            End If
        Else
            MsgBox("Impossibile applicare il comando 'split payment' ad una fattura vuota!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Adds the split-payment row first, then lets sistemadecimali run on the updated grid.
    ''' </summary>
    Private Sub InserireSplitPayment()
        inseriscirigaSplitPayment()
        sistemadecimali()
    End Sub
    ''' <summary>
    ''' Fills the row-entry fields with the split-payment description and zeros, inserts the row,
    ''' then overwrites its amounts with the VAT sum.
    ''' </summary>
    Private Sub inseriscirigaSplitPayment()
        ComboBox2.Text = ""
        TextBox10.Text = "0"
        ComboBox5.Text = ""
        TextBox11.Text = "IVA a Vs. carico ex art.17-ter,DPR n.633/72"
        TextBox12.Text = "0"
        ComboBox3.Text = "0"
        TextBox14.Text = "0"
        Dim varsomma As Double
        ' The sum is taken before the new row exists, so that row adds nothing to it.
        varsomma = SommaIva().ToString()
        inserisciriga()
        aggiornatotali()
        ' After inserisciriga the new row is the last one, and its columns 8 and 9 receive the
        ' sum.
        DataGridView1(8, DataGridView1.Rows.Count - 1).Value = varsomma
        DataGridView1(9, DataGridView1.Rows.Count - 1).Value = varsomma
        DataGridView2(3, 0).Value = varsomma.ToString()
        ' The grand total drops by the sum, so 122 with a sum of 22 becomes 100. Multiplying by 1
        ' forces a numeric result from the cell value.
        DataGridView3(1, 0).Value = 1 * (DataGridView3(1, 0).Value - varsomma)
    End Sub
    ''' <summary>
    ''' For each grid row, adds column 8 minus column 5, rounds the total to two decimals with
    ''' halves away from zero, and returns it as a Double. Example: rows with 122 and 100 and with
    ''' 61 and 50 give 22 + 11 = 33.
    ''' </summary>
    Function SommaIva() As Double
        Dim sommacampo As Double = 0
        For t = 0 To DataGridView1.RowCount - 1
            sommacampo = sommacampo + (DataGridView1(8, t).Value - DataGridView1(5, t).Value)
        Next
        ' Exactly one decimal separator means the text already has a decimal part. Otherwise the
        ' separator and "00" are appended.
        If UBound(Split(sommacampo.ToString(), System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, -1, CompareMethod.Binary)) = 1 Then
            Dim misto As Object
            misto = ""
            Return Math.Round(sommacampo, 2, MidpointRounding.AwayFromZero).ToString() & misto
        Else
            Dim misto As Object
            ' The string built here is converted back to Double on return, so the appended zeros
            ' do not change the value. For example, 33 becomes "33" plus the separator and "00",
            ' and 33 is returned.
            misto = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "00"
            Return Math.Round(sommacampo, 2, MidpointRounding.AwayFromZero).ToString() & misto
        End If
    End Function
#End Region
End Class
