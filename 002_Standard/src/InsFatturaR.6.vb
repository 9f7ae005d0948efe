Imports System.IO
Imports System.Data.Common

Partial Public Class InsFatturaR
    Inherits System.Windows.Forms.Form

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

    ''' <summary>
    ''' The storage the form reads and writes: the Access file here, the MySQL server in its z twin.
    ''' </summary>
    Protected Overridable Function Connessione() As DbConnection
        Return ConnessioneAccess()
    End Function

    ''' <summary>
    ''' The supplier's form that Modifica Dati Fornitore opens.
    ''' </summary>
    Protected Overridable Function SchedaFornitore() As Form
        Return ModFornitore
    End Function

    ''' <summary>
    ''' What ends a SELECT that must give one row only, where the storage's SQL can say so.
    ''' </summary>
    Protected Overridable Function PrimaRiga() As String
        Return ""
    End Function

    ''' <summary>
    ''' The date and the time of the Operazioni row, as the storage's log keeps them.
    ''' </summary>
    Protected Overridable Function DataOra() As Object()
        Return {CStr(Now.Date), Now.Hour & ":" & Now.Minute}
    End Function

    Private Sub InsFatturaR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo Errore
        ' One row a VAT rate IVA1 to IVA4, and the totals row, as the other invoice forms start.
        DataGridView2.Rows.Add(4)
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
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
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' The company data heads every registered invoice: without them the form offers to open
    ''' DatiFatt and closes, as the invoice forms do.
    ''' </summary>
    Private Sub InsFatturaR_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If CInt(LeggiValore(Connessione(), "SELECT count(*) FROM DatiFatture")) = 0 Then
            If MsgBox("ATTENZIONE!!!" + Chr(13) + "Prima di poter Registrare Fatture è necessario" + Chr(13) + "inserire i Dati Socetari per l'intestazione" + Chr(13) + Chr(13) + "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = vbYes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds to the list the first column of every row the query returns.
    ''' </summary>
    Private Sub Riempi(ByVal lista As ComboBox, ByVal query As String)
        lista.Items.Clear()
        For Each riga As DataRow In LeggiRighe(Connessione(), query).Rows
            lista.Items.Add(riga(0).ToString)
        Next
    End Sub

    Private Sub riempicombofornitori()
        ComboBox1.Items.Clear()
        Dim fornitori As DataTable = LeggiRighe(Connessione(), "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome")
        ReDim CLIENTE(fornitori.Rows.Count)
        For Each lettore As DataRow In fornitori.Rows
            ' Shown as "Ragione Sociale (Cognome Nome)", "Cognome Nome" or the Ragione Sociale alone.
            If lettore(1).ToString <> "" And lettore(2).ToString <> "" Then
                ComboBox1.Items.Add(lettore(1).ToString & " (" & lettore(2).ToString & " " & lettore(3).ToString & ")")
            ElseIf lettore(1).ToString = "" And lettore(2).ToString <> "" Then
                ComboBox1.Items.Add(lettore(2).ToString & " " & lettore(3).ToString)
            Else
                ComboBox1.Items.Add(lettore(1).ToString)
            End If
            CLIENTE(ComboBox1.Items.Count - 1) = lettore(0)
        Next
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        Dim lettore As DataRow = LeggiRighe(Connessione(), "SELECT * FROM Fornitori WHERE ID=@p0", CLIENTE(ComboBox1.SelectedIndex)).Rows(0)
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
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        Button3.Enabled = True
        Button6.Enabled = DataGridView1.RowCount > 0 And ComboBox4.Text <> ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SchedaFornitore.Show()
    End Sub

    ''' <summary>
    ''' A row can be inserted once it has its unit, quantity, description, price and rate, and a
    ''' discount no larger than its amount (a negative price lifts that limit).
    ''' </summary>
    Private Sub ControllaRiga(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged, TextBox11.TextChanged, TextBox12.TextChanged, TextBox14.TextChanged, ComboBox2.SelectedIndexChanged, ComboBox3.SelectedIndexChanged
        Dim importo, prezzo, quantita As Double
        Double.TryParse(TextBox14.Text, importo)
        Double.TryParse(TextBox12.Text, prezzo)
        Double.TryParse(TextBox10.Text, quantita)
        Button5.Enabled = TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (importo <= prezzo * quantita Or prezzo < 0)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If DataGridView1.RowCount > 0 And ((TextBox20.Text <> "") Or (TextBox19.Text <> "") And (TextBox21.Text <> "")) And (ComboBox4.Text <> "") Then
            registrafattura()
            MsgBox("Fattura registrata")
            cancellatutto()
            ComboBox1.SelectedIndex = -1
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
        numerofattura()
        Dim cn As DbConnection = Connessione()
        Dim data As Date = DateTimePicker1.Value
        NuovoComando(cn, "INSERT INTO FattureR (Numero,NumeroRBis,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione) VALUES (" & Segnaposti(10) & ",'')",
            TextBox1.Text, If(TextBox24.Text.Trim = "", TextBox1.Text, TextBox24.Text), data.Day, data.Month, data.Year, ComboBox4.Text, TextBox15.Text, TextBox16.Text, TextBox17.Text, ComboBox6.Text).ExecuteNonQuery()
        Dim fattura As Integer = CInt(NuovoComando(cn, "SELECT ID FROM FattureR WHERE Numero=@p0 AND Anno=@p1 AND Numerazione=''", TextBox1.Text, data.Year).ExecuteScalar())

        ' DatiFatture holds the one company record, read by position as the invoice forms read it.
        NuovoComando(cn, "INSERT INTO IntestazioneFatturaR (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) SELECT @p0,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo FROM DatiFatture" & PrimaRiga(), fattura).ExecuteNonQuery()
        NuovoComando(cn, "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (" & Segnaposti(5) & ")", fattura, Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text).ExecuteNonQuery()
        NuovoComando(cn, "INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & Segnaposti(13) & ")",
            fattura, TextBox20.Text, TextBox19.Text, TextBox21.Text, TextBox4.Text, TextBox5.Text, TextBox7.Text, TextBox3.Text, TextBox8.Text, TextBox9.Text, TextBox18.Text, TextBox22.Text, If(RadioButton1.Checked, "R", "CN")).ExecuteNonQuery()

        ' Grid columns: 0 unit, 1 quantity, 2 code, 3 description, 4 price, 6 rate (stored as a
        ' fraction), 7 discount, 9 price to three decimals.
        For Each riga As DataGridViewRow In DataGridView1.Rows
            NuovoComando(cn, "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & Segnaposti(9) & ")",
                fattura, riga.Cells(3).Value, riga.Cells(0).Value, CDbl(riga.Cells(1).Value), CDbl(riga.Cells(4).Value), CDbl(riga.Cells(6).Value) / 100, CDbl(riga.Cells(7).Value), riga.Cells(2).Value, CDbl(riga.Cells(9).Value)).ExecuteNonQuery()
        Next

        Dim quando As Object() = DataOra()
        EseguiComando(cn, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (" & Segnaposti(4) & ")", quando(0), quando(1), "Registrata la Fattura (R) N°" & TextBox1.Text & " del " & data.Year, Principale.TextBox6.Text)
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
