' Fills the form from an Access database, lets the user build an invoice for a supplier from the
' Fornitori table, and saves it across several tables. All queries share objConnection: each
' routine opens it only when it is closed, and closes it when done. CLIENTE links ComboBox1 to
' supplier IDs; riempicombofornitori fills it and ComboBox1_SelectedIndexChanged reads it. Saving
' runs through Button6_Click, which checks the required fields. It then calls registrafattura,
' which inserts the FattureR header first, reads back its ID and keys every child insert on it.
' Last, the form is reset and given a fresh number from numerofattura.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class InsFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built when the form instance is created, so the database path is
    ''' read from Principale.TextBox5 once; later edits to that box do not reach this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Index i holds the Fornitori ID of ComboBox1 item i, so the two must be filled in the same
    ''' order.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim NumPagParziale As Integer = 1 'per sapere su quale pagina siamo
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim NumPagine As Integer 'numero paginte del documento di vendita
    Dim RIGHEfatte As Integer = 0
    Dim RigaI As Integer = 0
    Dim RigheAssegnatePerPagina As Integer = 18 'numero di righe articolo assegnate per pagina compilazione con dati
    Dim ARTIVA As Object = 0

    Private Sub InsFatturaR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any runtime error jumps to Errore and skips the rest of the setup, leaving later lists
        ' and defaults unfilled.
        On Error GoTo Errore
        ' One row a VAT rate IVA1 to IVA4, and the totals row, as the other invoice forms start.
        DataGridView2.Rows.Add(4)
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            ' Choose is 1-based, hence i + 1: row 0 takes IVA1 and row 3 takes IVA4, the same
            ' order ComboBox3 lists them in.
            DataGridView2.Rows(i).Cells(1).Value = Choose(i + 1, Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text) & "%"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ComboBox3.Items.AddRange(New Object() {Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text})
        riempicombofornitori()
        Riempi(ComboBox2, "SELECT Nome FROM Misura")
        Riempi(ComboBox4, "SELECT Nome FROM Pagamento")
        Riempi(ComboBox5, "SELECT CodInterno FROM Materiale")
        Riempi(ComboBox6, "SELECT ARTIVA FROM ARTIVA")
        DateTimePicker1.Value = Date.Today
        ' TextBox24 starts as a copy of the new number, so NumeroRBis equals Numero unless the
        ' user changes it.
        numerofattura()
        TextBox24.Text = TextBox1.Text

        TextBox10.Text = "1"
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the startup folder with an unpadded day/month/year
            ' and hour:minute, the error number, Err.Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' The company data heads every registered invoice: without them the form offers to open
    ''' DatiFatt and closes, as the invoice forms do.
    ''' </summary>
    Private Sub InsFatturaR_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown fires after Load has filled the lists, so the check runs with the form already
        ' built.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim conto As Integer = CInt(New OleDbCommand("SELECT count(*) FROM DatiFatture", objConnection).ExecuteScalar())
        objConnection.Close()
        If conto = 0 Then
            If MsgBox("ATTENZIONE!!!" + Chr(13) + "Prima di poter Registrare Fatture è necessario" + Chr(13) + "inserire i Dati Socetari per l'intestazione" + Chr(13) + Chr(13) + "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = vbYes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
            End If
            ' The form closes whether the user answers yes or no; yes only opens DatiFatt first.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds to the list the first column of every row the query returns.
    ''' </summary>
    Private Sub Riempi(ByVal lista As ComboBox, ByVal query As String)
        ' Clearing first lets the method be called again without duplicating items.
        lista.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim lettore As OleDbDataReader = New OleDbCommand(query, objConnection).ExecuteReader()
        While lettore.Read()
            lista.Items.Add(lettore(0).ToString)
        End While
        ' The reader is closed before the connection because an open reader holds the connection
        ' busy.
        lettore.Close()
        objConnection.Close()
    End Sub

    Private Sub riempicombofornitori()
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' ReDim takes an upper bound, so a count of N gives N + 1 slots. Each row read adds one
        ' combo item, so every index fits.
        ReDim CLIENTE(CInt(New OleDbCommand("SELECT count(*) FROM Fornitori", objConnection).ExecuteScalar()))
        Dim lettore As OleDbDataReader = New OleDbCommand("SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome", objConnection).ExecuteReader()
        While lettore.Read()
            ' Shown as "Ragione Sociale (Cognome Nome)", "Cognome Nome" or the Ragione Sociale alone.
            If lettore(1).ToString <> "" And lettore(2).ToString <> "" Then
                ComboBox1.Items.Add(lettore(1).ToString & " (" & lettore(2).ToString & " " & lettore(3).ToString & ")")
            ElseIf lettore(1).ToString = "" And lettore(2).ToString <> "" Then
                ComboBox1.Items.Add(lettore(2).ToString & " " & lettore(3).ToString)
            Else
                ComboBox1.Items.Add(lettore(1).ToString)
            End If
            ' After the Add, Items.Count - 1 is the index of the item just added, which keeps
            ' CLIENTE aligned with ComboBox1.
            CLIENTE(ComboBox1.Items.Count - 1) = lettore(0)
        End While
        lettore.Close()
        objConnection.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Button6_Click sets SelectedIndex to -1 after saving; that fires this handler, and the
        ' check stops it from querying with no supplier.
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando As New OleDbCommand("SELECT * FROM Fornitori WHERE ID=?", objConnection)
        ' OleDb binds ? placeholders by position, so the parameter name is only a label.
        comando.Parameters.AddWithValue("@ID", CLIENTE(ComboBox1.SelectedIndex))
        Dim lettore As OleDbDataReader = comando.ExecuteReader()
        lettore.Read()
        ' Read by position, in the column order of Fornitori.
        TextBox20.Text = lettore(1).ToString
        TextBox19.Text = lettore(2).ToString
        TextBox21.Text = lettore(3).ToString
        TextBox3.Text = lettore(7).ToString
        TextBox4.Text = lettore(8).ToString
        TextBox5.Text = lettore(9).ToString
        TextBox7.Text = lettore(10).ToString
        TextBox18.Text = lettore(11).ToString
        TextBox8.Text = lettore(17).ToString
        TextBox9.Text = lettore(4).ToString
        TextBox22.Text = lettore(31).ToString
        ' TextBox6 shows the supplier's ID taken from CLIENTE.
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        lettore.Close()
        objConnection.Close()
        Button3.Enabled = True
        ' Save stays off until the grid has rows and a payment is chosen; ComboBox4 alone does not
        ' re-run this test.
        Button6.Enabled = DataGridView1.RowCount > 0 And ComboBox4.Text <> ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModFornitore.Show()
    End Sub

    ''' <summary>
    ''' A row can be inserted once it has its unit, quantity, description, price and rate, and a
    ''' discount no larger than its amount (a negative price lifts that limit).
    ''' </summary>
    Private Sub ControllaRiga(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged, TextBox11.TextChanged, TextBox12.TextChanged, TextBox14.TextChanged, ComboBox2.SelectedIndexChanged, ComboBox3.SelectedIndexChanged
        Dim importo, prezzo, quantita As Double
        ' A failed TryParse leaves the value at 0, and text is parsed with the current culture's
        ' decimal separator.
        Double.TryParse(TextBox14.Text, importo)
        Double.TryParse(TextBox12.Text, prezzo)
        Double.TryParse(TextBox10.Text, quantita)
        ' Example: price 10 and quantity 3 allow TextBox14 up to 30; 31 disables Button5 unless
        ' the price is negative.
        Button5.Enabled = TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= prezzo * quantita Or prezzo < 0)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' VB's And binds tighter than Or. The name test therefore passes with a Ragione Sociale,
        ' or with both Cognome and Nome.
        If DataGridView1.RowCount > 0 And ((TextBox20.Text <> "") Or (TextBox19.Text <> "") And (TextBox21.Text <> "")) And (ComboBox4.Text <> "") Then
            registrafattura()
            MsgBox("Fattura registrata")
            cancellatutto()
            ComboBox1.SelectedIndex = -1
            ' The next number is computed again after the reset, and TextBox24 follows it as in
            ' Load.
            numerofattura()
            TextBox24.Text = TextBox1.Text
        Else
            MsgBox("Dati insufficienti per registrare la Fattura!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Writes the invoice as its Modifica, Cancella and Lista forms read it: the header in
    ''' FattureR (blank Numerazione), the company in IntestazioneFatturaR, the rates in
    ''' IvaFattureR, the supplier shown in ClienteFatturaR and the rows in ContenutoFatturaR.
    ''' </summary>
    Private Sub registrafattura()
        On Error GoTo Errore
        ' The number is recomputed just before the insert, so TextBox1 holds the value
        ' numerofattura gives at save time.
        numerofattura()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim data As Date = DateTimePicker1.Value
        Dim comando As New OleDbCommand("INSERT INTO FattureR (Numero,NumeroRBis,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione) VALUES (?,?,?,?,?,?,?,?,?,?,'')", objConnection)
        comando.Parameters.AddWithValue("@Numero", TextBox1.Text)
        ' A blank or all-space TextBox24 falls back to the main number.
        comando.Parameters.AddWithValue("@NumeroRBis", If(TextBox24.Text.Trim = "", TextBox1.Text, TextBox24.Text))
        comando.Parameters.AddWithValue("@Giorno", data.Day)
        comando.Parameters.AddWithValue("@Mese", data.Month)
        comando.Parameters.AddWithValue("@Anno", data.Year)
        comando.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        comando.Parameters.AddWithValue("@ST", TextBox15.Text)
        comando.Parameters.AddWithValue("@SIN", TextBox16.Text)
        comando.Parameters.AddWithValue("@SIM", TextBox17.Text)
        comando.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        comando.ExecuteNonQuery()
        ' The new row is found again by Numero, Anno and the blank Numerazione. ExecuteScalar
        ' returns the first ID if more than one row matches.
        comando = New OleDbCommand("SELECT ID FROM FattureR WHERE Numero=? AND Anno=? AND Numerazione=''", objConnection)
        comando.Parameters.AddWithValue("@Numero", TextBox1.Text)
        comando.Parameters.AddWithValue("@Anno", data.Year)
        Dim fattura As Integer = CInt(comando.ExecuteScalar())

        ' DatiFatture holds the one company record, read by position as the invoice forms read it.
        comando = New OleDbCommand("INSERT INTO IntestazioneFatturaR (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) SELECT ?,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo FROM DatiFatture", objConnection)
        comando.Parameters.AddWithValue("@Fattura", fattura)
        comando.ExecuteNonQuery()

        comando = New OleDbCommand("INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (?,?,?,?,?)", objConnection)
        comando.Parameters.AddWithValue("@Fattura", fattura)
        ' The four current rates are copied onto the invoice, so later changes in Principale do
        ' not alter a saved invoice.
        comando.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        comando.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        comando.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        comando.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        comando.ExecuteNonQuery()

        comando = New OleDbCommand("INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?)", objConnection)
        comando.Parameters.AddWithValue("@Fattura", fattura)
        comando.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
        comando.Parameters.AddWithValue("@Cognome", TextBox19.Text)
        comando.Parameters.AddWithValue("@Nome", TextBox21.Text)
        comando.Parameters.AddWithValue("@Via", TextBox4.Text)
        comando.Parameters.AddWithValue("@N", TextBox5.Text)
        comando.Parameters.AddWithValue("@CAP", TextBox7.Text)
        comando.Parameters.AddWithValue("@Citta", TextBox3.Text)
        comando.Parameters.AddWithValue("@Piva", TextBox8.Text)
        comando.Parameters.AddWithValue("@CF", TextBox9.Text)
        comando.Parameters.AddWithValue("@Stato", TextBox18.Text)
        comando.Parameters.AddWithValue("@Provincia", TextBox22.Text)
        ' Intestazione is "R" when RadioButton1 is checked and "CN" otherwise, including when
        ' neither is visible.
        comando.Parameters.AddWithValue("@Intestazione", If(RadioButton1.Checked, "R", "CN"))
        comando.ExecuteNonQuery()

        ' Grid columns: 0 unit, 1 quantity, 2 code, 3 description, 4 price, 6 rate (stored as a
        ' fraction), 7 discount, 9 price to three decimals.
        For Each riga As DataGridViewRow In DataGridView1.Rows
            ' One insert per grid row, each keyed on the same invoice ID.
            comando = New OleDbCommand("INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)", objConnection)
            comando.Parameters.AddWithValue("@Fattura", fattura)
            comando.Parameters.AddWithValue("@Descrizione", riga.Cells(3).Value)
            comando.Parameters.AddWithValue("@Un", riga.Cells(0).Value)
            comando.Parameters.AddWithValue("@Quantita", CDbl(riga.Cells(1).Value))
            comando.Parameters.AddWithValue("@PrezzoUni", CDbl(riga.Cells(4).Value))
            ' Example: a cell 6 rate of 22 is stored as 0,22.
            comando.Parameters.AddWithValue("@AliquotaIVA", CDbl(riga.Cells(6).Value) / 100)
            comando.Parameters.AddWithValue("@Sconto", CDbl(riga.Cells(7).Value))
            comando.Parameters.AddWithValue("@CODICE", riga.Cells(2).Value)
            comando.Parameters.AddWithValue("@Prez3", CDbl(riga.Cells(9).Value))
            comando.ExecuteNonQuery()
        Next

        comando = New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", objConnection)
        ' The date is stored as text in the current culture's short date format.
        comando.Parameters.AddWithValue("@Data", CStr(Now.Date))
        ' Hour and minute are not padded, so 9:05 is written as "9:5".
        comando.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        comando.Parameters.AddWithValue("@Testo", "Registrata la Fattura (R) N°" & TextBox1.Text & " del " & data.Year)
        comando.Parameters.AddWithValue("@Utente", Principale.TextBox6.Text)
        comando.ExecuteNonQuery()
        ' This line runs only when every insert succeeded. An error jumps to Errore with the
        ' connection still open, and the next routine's State check reuses it.
        objConnection.Close()
Errore:
        ' Earlier inserts are not undone, so an error can leave the header saved without its child
        ' rows.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
