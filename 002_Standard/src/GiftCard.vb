' Issues gift cards into the GiftCard table of the Access database whose path is in
' Principale.TextBox5, lists every card with its holder, and marks the card picked in the list as
' used by a customer. The form has one shared connection. Each method opens it if closed and
' closes it again, and Operazione or Errore do the closing after writes and failures. Both
' customer combos are filled in one pass from Anagrafica, and CLIENTE maps a combo index to the
' customer ID. The combos and that array must keep the same order.
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Gift card (tabella GiftCard): l'emissione di una carta (codice a barre, cliente, importo,
''' scadenza), l'elenco delle carte emesse e l'utilizzo della carta scelta da parte di un cliente.
''' </summary>
Public Class GiftCard

    ''' <summary>
    ''' The connection string is built when the form instance is created, so it uses the path in
    ''' TextBox5 at that moment.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' ID dei clienti nell'ordine di ComboBox1 e ComboBox2.
    ''' </summary>
    Dim CLIENTE() As Integer

    Private Sub GiftCard_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        riempicomboclienti()
        elenco()
    End Sub

    Private Sub riempicomboclienti()
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim quanti As Integer = CInt(New OleDbCommand("SELECT count(*) FROM Anagrafica", objConnection).ExecuteScalar())
        ' ReDim with quanti gives quanti+1 slots (0 to quanti), and the last slot is never filled.
        ' Index i of each combo matches CLIENTE(i) because all three are filled in the same loop,
        ' in the reader's order.
        ReDim CLIENTE(quanti)
        Dim dr As OleDbDataReader = New OleDbCommand("SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome", objConnection).ExecuteReader()
        ' The loop runs on the earlier count, so it expects the reader to return exactly that many
        ' rows.
        For i As Integer = 0 To quanti - 1
            dr.Read()
            ' With a company name the entry reads "Company (Surname Name)", otherwise just
            ' "Surname Name".
            Dim nome As String = If(dr(1).ToString <> "", dr(1) & " (" & dr(2) & " " & dr(3) & ")", dr(2) & " " & dr(3))
            ComboBox1.Items.Add(nome)
            ComboBox2.Items.Add(nome)
            CLIENTE(i) = CInt(dr(0))
        Next
        dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Le carte emesse, con il cliente a cui sono intestate e il loro utilizzo.
    ''' </summary>
    Private Sub elenco()
        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The LEFT JOIN keeps cards whose customer row is missing, and their holder column is then
        ' empty.
        Dim dr As OleDbDataReader = New OleDbCommand("SELECT GiftCard.ID,CODBAR,Cognome,Nome,Importo,DataEmissione,ScadenzaSN,DataScadenza,Utilizzata,DataUtilizzata,NomeUtilizzatore FROM GiftCard LEFT JOIN Anagrafica ON Anagrafica.ID=GiftCard.RiferimentoAnagrafica ORDER BY GiftCard.ID", objConnection).ExecuteReader()
        While dr.Read()
            ' Grid columns are 0 ID, 1 code, 2 holder, 3 amount, 4 issue date, 5 expiry (only when
            ' ScadenzaSN is 1), 6 use date (only when Utilizzata is 1) and 7 user name. Button2
            ' reads columns 5 and 6 as empty text when there is no expiry or no use. An amount of
            ' 25 shows as 25.00, with the current culture's decimal separator.
            DataGridView1.Rows.Add(dr(0), dr(1), (dr(2) & " " & dr(3)).Trim, Format(dr(4), "0.00"), CDate(dr(5)).ToShortDateString,
                                   If(dr(6) = 1, CDate(dr(7)).ToShortDateString, ""), If(dr(8) = 1, CDate(dr(9)).ToShortDateString, ""), dr(10).ToString)
        End While
        dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The expiry date can be picked only when the card has an expiry.
        DateTimePicker1.Enabled = CheckBox1.Checked
    End Sub

    ''' <summary>
    ''' Emette la gift card: il codice non deve essere già stato usato per un'altra carta.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        On Error GoTo Errore
        ' Or evaluates all three tests. Any one failing stops the issue.
        If TextBox1.Text = "" Or Not IsNumeric(TextBox2.Text) Or ComboBox1.SelectedIndex < 0 Then
            MsgBox("Inserire il codice, il cliente e l'importo della Gift Card.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("SELECT count(*) FROM GiftCard WHERE CODBAR=?", objConnection)
        cmd.Parameters.AddWithValue("?", TextBox1.Text)
        If CInt(cmd.ExecuteScalar()) > 0 Then
            ' Exit Sub skips the Errore label, so the connection is closed here.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Esiste già una Gift Card con questo codice.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        cmd = New OleDbCommand("INSERT INTO GiftCard (CODBAR,RiferimentoAnagrafica,Importo,DataEmissione,ScadenzaSN,DataScadenza,Utilizzata) VALUES (?,?,?,?,?,?,0)", objConnection)
        ' OleDb parameters are positional, so this array follows the order of the ? marks. Without
        ' an expiry, ScadenzaSN is 0 and DataScadenza is DBNull. CObj gives both If branches the
        ' type Object.
        For Each valore As Object In New Object() {TextBox1.Text, CLIENTE(ComboBox1.SelectedIndex), CDbl(TextBox2.Text), Date.Today, If(CheckBox1.Checked, 1, 0), If(CheckBox1.Checked, CObj(DateTimePicker1.Value.Date), DBNull.Value)}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()
        ' Operazione writes the log row and closes the connection, and elenco reopens it.
        Operazione("Emessa Gift Card " & TextBox1.Text & " di € " & TextBox2.Text & " a " & ComboBox1.Text)
        MsgBox("Gift Card emessa", MsgBoxStyle.Information)
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' Unchecking fires CheckedChanged, which disables the date picker again.
        CheckBox1.Checked = False
        elenco()
Errore:
        ' Normal completion also reaches this label with Err.Number 0, so nothing is reported.
        If Err.Number <> 0 Then Errore(Err.Number, Err.Description)
    End Sub

    ''' <summary>
    ''' Segna come utilizzata dal cliente di ComboBox2 la carta scelta nell'elenco, se non è già
    ''' stata utilizzata e non è scaduta.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        On Error GoTo Errore
        If DataGridView1.CurrentRow Is Nothing Or ComboBox2.SelectedIndex < 0 Then
            MsgBox("Scegliere la Gift Card nell'elenco e il cliente che la utilizza.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim riga As DataGridViewRow = DataGridView1.CurrentRow
        ' A non-empty column 6 means a use date was recorded.
        If riga.Cells(6).Value <> "" Then
            MsgBox("La Gift Card è già stata utilizzata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A card expiring today is still accepted, and one that expired yesterday is refused. The
        ' short date text is parsed back with the current culture.
        If riga.Cells(5).Value <> "" AndAlso CDate(riga.Cells(5).Value) < Date.Today Then
            MsgBox("La Gift Card è scaduta.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("UPDATE GiftCard SET Utilizzata=1,DataUtilizzata=?,UtilizzataDA=?,NomeUtilizzatore=? WHERE ID=?", objConnection)
        ' The values follow the ? order. The last one is the card ID from hidden-order column 0.
        For Each valore As Object In New Object() {Date.Today, CLIENTE(ComboBox2.SelectedIndex), ComboBox2.Text, riga.Cells(0).Value}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()
        Operazione("Utilizzata Gift Card " & riga.Cells(1).Value & " da " & ComboBox2.Text)
        MsgBox("Gift Card utilizzata", MsgBoxStyle.Information)
        elenco()
Errore:
        If Err.Number <> 0 Then Errore(Err.Number, Err.Description)
    End Sub

    ''' <summary>
    ''' La riga del registro operazioni, con l'utente collegato; chiude la connessione.
    ''' </summary>
    Private Sub Operazione(ByVal testo As String)
        ' This expects objConnection to be already open, as it is after the caller's
        ' ExecuteNonQuery. The hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        Dim cmd As New OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?)", objConnection)
        For Each valore As Object In New Object() {CStr(Now.Date), Now.Hour & ":" & Now.Minute, testo, Principale.TextBox6.Text}
            cmd.Parameters.AddWithValue("?", valore)
        Next
        cmd.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Errore(ByVal numero As Integer, ByVal descrizione As String)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & numero & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' The error line always reports Line:0. The date is written day/month/year without
        ' padding.
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & numero & " Line:0 in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & descrizione & vbCrLf)
    End Sub

End Class
