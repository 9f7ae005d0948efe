' Searches, views and edits the sales history held on a MySQL database, and hands a chosen sale to
' the receipt or invoice forms. Control runs from the search button through cerca into the top
' grid, then from a click there through RiempiDettaglio into the detail grid and text boxes. From
' those, the user reaches the edit buttons, the print preview, or Genera and Compila. Every query
' goes through Comando, which opens the one shared connection when it is closed, and each caller
' closes it again when finished. The selected sale's ID in TextBox3, the top grid's current row
' and the two existence flags are shared state, so most actions expect a sale to have been clicked
' first.
Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>
''' Storico Lista Vendite in modalità iNet: the sales history of StoricoListaVendite on the remote
''' MySQL database (the same tables, read and written as the Access screen does), making receipts
''' and invoices through zInsRicevutaFiscale and zInsFattura.
''' </summary>
Public Class zStoricoListaVendite
    ''' <summary>
    ''' Built once when the form is created, from the main form's address, database, user and
    ''' password boxes; later edits to those boxes do not reach this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' NumeroRighe and NumPagParziale are the paging state that Button15_Click prepares and
    ''' PrintDocument2_PrintPage advances, one call per page.
    ''' </summary>
    Dim NumeroRighe As Integer, NumPagParziale As Integer = 1
    ''' <summary>
    ''' STARTC and ENDC are the half-open range of detail rows drawn on the current page.
    ''' </summary>
    Dim STARTC As Integer = 0, ENDC As Integer = 0
    Dim NumPagine As Integer
    Dim SRighe As Integer = 20
    ''' <summary>
    ''' Set by RiempiDettaglio from the selected sale's row, and read by Button5 and Button9 to
    ''' refuse a second document for the same sale.
    ''' </summary>
    Dim EsistenzaRicFis As Boolean = False, EsistenzaFattura As Boolean = False

    ''' <summary>A command on the remote database with the values given as @p0, @p1, ...</summary>
    Private Function Comando(ByVal sql As String, ByVal ParamArray valori As Object()) As MySqlCommand
        ' Opening only when the connection is closed lets several calls share one open connection
        ' until the caller closes it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New MySqlCommand(sql, objConnection)
        For i As Integer = 0 To valori.Length - 1
            ' Parameters are named by position, so the first value binds @p0, the second @p1, and
            ' so on, matching the placeholders in the SQL text.
            cmd.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        Return cmd
    End Function

    Private Sub zStoricoListaVendite_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The print-preview button for Sistema TS shows only when the accounting menu entry is
        ' enabled, the same condition Button7_Click checks again.
        Button7.Visible = Principale.FatturazioneToolStripMenuItem1.Enabled
    End Sub

    Private Sub zStoricoListaVendite_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ComboBox1.Items.Clear()
        ' These twelve expense codes are the ones Button8_Click explains, and ComboBox1 feeds the
        ' TipoSpesa update in Button3_Click.
        ComboBox1.Items.AddRange({"TK", "FC", "FV", "SV", "SP", "AD", "AS", "SR", "CT", "PI", "IC", "AA"})
        ComboBox1.Text = ""
        Me.SetAutoScrollMargin(0, 0)
    End Sub

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        NumeroRighe = DataGridView1.Rows.Count
        ' Pages are rounded up by subtracting 0.01 before truncating: 45 rows give
        ' 1+2.25-0.01=3.24, so 3 pages. 40 rows give 2.99, so 2 pages. 0 rows give 0.99, which
        ' truncates to 0 and is then raised to 1 by Math.Max.
        NumPagine = Math.Max(1, Int(1 + (NumeroRighe / SRighe - 0.01)))
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' The lines of the sale shown, SRighe a page, as the Access screen prints them.
        Dim myFont As New Font("Arial", 8)
        ' Each page starts where the previous one ended. With 45 rows and 3 pages the ranges are
        ' 0-20, 20-40, then 40-45, since the last page runs to NumeroRighe.
        STARTC = ENDC
        ENDC = If(NumPagParziale = NumPagine, NumeroRighe, ENDC + SRighe)
        For RR As Integer = STARTC To ENDC - 1
            Dim y As Integer = 100 + (RR - STARTC) * 25
            e.Graphics.DrawString("Prodotto:" & DataGridView1.Rows(RR).Cells(1).Value, myFont, Brushes.Black, 100, y)
            e.Graphics.DrawString("Qt.à:" & DataGridView1.Rows(RR).Cells(2).Value, myFont, Brushes.Black, 450, y)
            ' Costo is the line total, unit cost (column 3) times quantity (column 2), rounded to
            ' two decimals.
            e.Graphics.DrawString("Costo:" & Math.Round(DataGridView1.Rows(RR).Cells(3).Value * DataGridView1.Rows(RR).Cells(2).Value, 2), myFont, Brushes.Black, 550, y)
            e.Graphics.DrawString("IVA %:" & DataGridView1.Rows(RR).Cells(6).Value, myFont, Brushes.Black, 650, y)
        Next
        e.HasMorePages = NumPagParziale < NumPagine
        ' After the last page the counter goes back to 1 and ENDC back to 0. A later preview or
        ' print then starts again from the first row instead of past the end.
        NumPagParziale = If(e.HasMorePages, NumPagParziale + 1, 1)
        If Not e.HasMorePages Then ENDC = 0
        myFont.Dispose()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        DataGridView0.Rows.Clear()
        DataGridView1.Rows.Clear()
        TextBox3.Text = ""
        TextBox4.Text = ""
        cerca()
    End Sub

    ''' <summary>
    ''' One row for each sale (IDLista) in the date range whose lines hold the description text; the
    ''' lists with CH='N' only for the administrator, in blue.
    ''' </summary>
    Private Sub cerca()
        ' Rows are buffered before the per-sale counts are run, because the shared connection
        ' cannot run another command while this reader is still open.
        Dim Liste As New List(Of Object())
        ' The range is inclusive on whole dates, and an empty search text gives LIKE '%%'.
        ' Non-administrators see only rows with CH='S'. Grouping yields one row per IDLista,
        ' taking the first date and the maximum of CH, receipt number and cash register.
        Dim lettore As MySqlDataReader = Comando("SELECT IDLista,min(DataLista),max(CH),max(NumScontrino),max(NumeroCassa) FROM StoricoListaVendite WHERE DataLista>=@p0 AND DataLista<=@p1 AND Descrizione LIKE @p2" &
            If(Principale.TextBox1.Text = "Amministratore", "", " AND CH='S'") & " GROUP BY IDLista ORDER BY IDLista", DateTimePicker1.Value.Date, DateTimePicker2.Value.Date, "%" & TextBox1.Text & "%").ExecuteReader()
        Do While lettore.Read
            Liste.Add({lettore(0), CDate(lettore(1)).ToString("dd/MM/yyyy"), lettore(2).ToString, lettore(3).ToString, lettore(4).ToString})
        Loop
        lettore.Close()
        For Each Lista As Object() In Liste
            ' Ric.Fisc. and Fattura read SI when Table01 holds a document for the receipt number.
            Dim Ricevuta As String = "", Fattura As String = ""
            If Lista(3) <> "" Then
                ' Both counts use the sale's receipt number. A sale without one is never marked as
                ' having a receipt or an invoice.
                If Comando("SELECT Count(*) FROM Table01 WHERE CampoA8=@p0 And CampoA7<>''", Lista(3)).ExecuteScalar > 0 Then Ricevuta = "SI"
                If Comando("SELECT Count(*) FROM Table01 WHERE CampoA2=@p0 And CampoA1<>''", Lista(3)).ExecuteScalar > 0 Then Fattura = "SI"
            End If
            DataGridView0.Rows.Add(Lista(0), Lista(1), Lista(3), Ricevuta, Fattura, Lista(4))
            ' Because CH is taken as max(CH), a sale whose lines mix 'N' and 'S' reports 'S' and
            ' is not coloured. Only sales whose every line is 'N' turn blue.
            If Lista(2).ToUpper = "N" Then DataGridView0.Rows(DataGridView0.RowCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Next
        objConnection.Close()
    End Sub

    Private Sub DataGridView0_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView0.CellClick
        ' Column 0 of the clicked row is the IDLista. RiempiDettaglio also reads the current row
        ' for the flags and the receipt number, so it must still be that row.
        RiempiDettaglio(DataGridView0.Item(0, DataGridView0.CurrentRow.Index).Value)
    End Sub

    ''' <summary>The lines of sale Dett, with its client, receipt number, cash register and health card.</summary>
    Private Sub RiempiDettaglio(ByVal Dett As Integer)
        TextBox3.Text = Dett
        TextBox4.Text = ""
        Dim IDCliente As Integer = 0, TesseraSanitaria As String = "", NumeroCassa As String = ""
        DataGridView1.Rows.Clear()
        ' The existence flags come from the top grid's SI columns filled by cerca, not from a
        ' fresh query.
        EsistenzaRicFis = DataGridView0.Item(3, DataGridView0.CurrentRow.Index).Value = "SI"
        EsistenzaFattura = DataGridView0.Item(4, DataGridView0.CurrentRow.Index).Value = "SI"
        Dim lettore As MySqlDataReader = Comando("SELECT * FROM StoricoListaVendite WHERE IDLista=@p0", Dett).ExecuteReader()
        Do While lettore.Read
            ' Columns are read by ordinal: 12 is the client ID (0 when null), 13 the health card
            ' and 15 the cash register. When lines differ, the last line read wins.
            IDCliente = If(IsDBNull(lettore(12)), 0, lettore(12))
            TesseraSanitaria = lettore(13).ToString
            NumeroCassa = lettore(15).ToString
            ' Detail grid layout used elsewhere: 0 line ID, 1 description, 2 quantity, 3 unit
            ' cost, 4 article code, 6 VAT %, 7 payment mode, 8 expense type.
            DataGridView1.Rows.Add(lettore(0), lettore(3), lettore(4), lettore(5), lettore(6), lettore(7), lettore(8), lettore(10), lettore(14))
        Loop
        lettore.Close()
        TextBox2.Text = ""
        lettore = Comando("SELECT ID,Nome,Cognome,Ragionesociale FROM Anagrafica WHERE ID=@p0", IDCliente).ExecuteReader()
        ' With a company name the text reads "Ragionesociale (Cognome Nome)", otherwise "Cognome
        ' Nome". With client ID 0 the box stays empty unless an Anagrafica row has ID 0.
        If lettore.Read Then TextBox2.Text = If(lettore(3).ToString <> "", lettore(3) & " (" & lettore(2) & " " & lettore(1) & ")", lettore(2) & " " & lettore(1))
        lettore.Close()
        objConnection.Close()
        TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value
        TextBox21.Text = NumeroCassa
        TextBox20.Text = TesseraSanitaria
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' TextBox4 holds the selected line's ID, which Button3_Click needs to change a single
        ' line's expense type.
        TextBox4.Text = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        ComboBox1.Text = DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value & ""
    End Sub

    ''' <summary>
    ''' The checks before a receipt (Ricevuta) or an invoice: the company data for the heading, then
    ''' the sale's lines.
    ''' </summary>
    Private Sub Genera(ByVal Documento As String, ByVal Esiste As Boolean, ByVal Generazione As Action)
        ' Checks run in order and stop at the first that fails. An existing document comes first,
        ' then a missing receipt number, no company data, an empty sale, no accounting module, and
        ' finally the user's confirmation.
        If Esiste Then
            MsgBox("La " & Documento & " di questa vendità è già stata generata.", MsgBoxStyle.Information)
        ElseIf TextBox23.Text = "" Then
            MsgBox("Per generare una " & Documento & ", la vendita deve essere associata ad uno scontrino!.", MsgBoxStyle.Information)
        ElseIf Comando("SELECT count(*) FROM DatiFatture").ExecuteScalar = 0 Then
            ' Closed here because the branch may open another form before the final close at the
            ' end of the method.
            objConnection.Close()
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere un documento è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                zDatiFatt.MdiParent = Principale
                zDatiFatt.Show()
            End If
        ElseIf DataGridView1.RowCount = 0 Then
            MsgBox("La lista vendita è vuota!!!", MsgBoxStyle.Exclamation)
        ElseIf Not Principale.FatturazioneToolStripMenuItem1.Enabled Then
            MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Non si dispone del Modulo Contabilità!" & Chr(13) & Chr(10) & "Impossibile generare il documento.", MsgBoxStyle.Exclamation)
        ElseIf MsgBox("Generare una " & Documento & " da questa lista di vendita?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The callback runs only after every check has passed and the user has answered Yes.
            Generazione()
        End If
        ' Covers whichever branch ran, including the one whose count query opened the connection.
        objConnection.Close()
    End Sub

    ''' <summary>
    ''' The document form filled from this sale, as the Access screen fills its own: client, payment
    ''' mode, receipt number and one line per detail row (its expense type in brackets), each added
    ''' with the form's own button.
    ''' </summary>
    Private Sub Compila(ByVal Documento As Form, ByVal AggiungiRiga As Button)
        Documento.MdiParent = Principale
        ' The form is shown before its controls are looked up by name. Find searches nested
        ' containers too, and index 0 takes the first match.
        Documento.Show()
        If TextBox2.Text <> "" Then CType(Documento.Controls.Find("ComboBox1", True)(0), ComboBox).SelectedItem = TextBox2.Text
        ' The payment mode comes from column 7 of the detail grid's current row, not from every
        ' row.
        Documento.Controls.Find("ComboBox4", True)(0).Text = DataGridView1(7, DataGridView1.CurrentRow.Index).Value & ""
        CType(Documento.Controls.Find("RadioButton1", True)(0), RadioButton).Checked = True
        Documento.Controls.Find("TextBox23", True)(0).Text = TextBox23.Text
        For Riga As Integer = 0 To DataGridView1.RowCount - 1
            ' Before each line is added, the article in column 4 must have a numeric suggested
            ' VAT; otherwise the user is asked for one and it is saved.
            If Not IVAOK(DataGridView1.Item(4, Riga).Value) Then SalvaIVA(DataGridView1.Item(4, Riga).Value)
            CType(Documento.Controls.Find("ComboBox5", True)(0), ComboBox).SelectedItem = DataGridView1.Item(4, Riga).Value
            CType(Documento.Controls.Find("ComboBox2", True)(0), ComboBox).SelectedItem = "n°"
            ' The quantity from column 2 goes into the target form's TextBox10, and a non-empty
            ' expense type is appended in brackets to TextBox11.
            Documento.Controls.Find("TextBox10", True)(0).Text = DataGridView1.Item(2, Riga).Value
            If DataGridView1.Item(8, Riga).Value & "" <> "" Then Documento.Controls.Find("TextBox11", True)(0).Text &= " (" & DataGridView1.Item(8, Riga).Value & ") "
            ' Clicking the target form's add button once per detail row adds that row with the
            ' values just set.
            AggiungiRiga.PerformClick()
        Next
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' The lambda defers filling the receipt form until Genera has run its checks.
        Genera("Ricevuta Fiscale", EsistenzaRicFis, Sub() Compila(zInsRicevutaFiscale, zInsRicevutaFiscale.Button5))
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        Genera("Fattura", EsistenzaFattura, Sub() Compila(zInsFattura, zInsFattura.Button5))
    End Sub

    ''' <summary>Asks for a VAT rate for article CodInt and writes it to Materiale.IVAConsigliata.</summary>
    Private Sub SalvaIVA(ByVal CodInt As String)
        Dim ChangeIva As String = ""
        Do
            ChangeIva = InputBox("IVA=", "Inserire l'iva dell'articolo " & CodInt, Principale.IVA4.Text)
            ' Only a non-empty numeric answer ends the loop, so "22" is accepted while "abc" asks
            ' again. Cancel returns an empty string and also asks again.
            If ChangeIva <> "" And IsNumeric(ChangeIva) Then Exit Do
            MsgBox("Inserimento non valido!", MsgBoxStyle.Critical)
        Loop
        Comando("UPDATE Materiale SET IVAConsigliata=@p0 WHERE CodInterno=@p1", ChangeIva, CodInt).ExecuteNonQuery()
        objConnection.Close()
    End Sub

    ''' <summary>True only when the article's IVAConsigliata is non-empty and numeric.</summary>
    Function IVAOK(ByVal CodInt As String) As Boolean
        Try
            ' Appending "" turns a missing row or a null value into an empty string, which fails
            ' the check below.
            Dim Iva As String = Comando("SELECT IVAConsigliata FROM Materiale WHERE CodInterno=@p0", CodInt).ExecuteScalar & ""
            Return Iva <> "" And IsNumeric(Iva)
        Catch ex As Exception
            ' Any query error counts as "not valid", which sends Compila to SalvaIVA to ask for
            ' the rate.
            Return False
        Finally
            objConnection.Close()
        End Try
    End Function

    Private Sub TextBox23_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox23.TextChanged
        ' Red marks a missing receipt number, which makes Genera refuse.
        TextBox23.BackColor = If(TextBox23.Text = "", Color.Red, Color.White)
    End Sub

    Private Sub TextBox21_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox21.TextChanged
        ' Any non-numeric entry is wiped, so the box holds either a number or nothing.
        If Not IsNumeric(TextBox21.Text) Then TextBox21.Text = ""
        TextBox21.BackColor = If(TextBox21.Text = "", Color.Red, Color.White)
    End Sub

    ''' <summary>
    ''' One column of all the lines of the selected sale (or of one line) set to the value given,
    ''' after the user's Yes; False when nothing is selected or the user answers No.
    ''' </summary>
    Private Function Modifica(ByVal Domanda As String, ByVal Sql As String, ByVal ParamArray Valori As Object()) As Boolean
        ' TextBox3 is filled by RiempiDettaglio and cleared by a new search, so an empty value
        ' means no sale is selected.
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", MsgBoxStyle.Exclamation)
            Return False
        End If
        If MsgBox(Domanda, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return False
        ' The array is passed as the ParamArray itself, so its elements bind to @p0, @p1 and so on
        ' in order.
        Comando(Sql, Valori).ExecuteNonQuery()
        objConnection.Close()
        Return True
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Modifica("Modificare il Numero Scontrino della Lista ID: " & TextBox3.Text & " ?", "UPDATE StoricoListaVendite SET NumScontrino=@p0 WHERE IDLista=@p1", TextBox23.Text, Val(TextBox3.Text)) Then
            For Each Riga As DataGridViewRow In DataGridView0.Rows
                ' The top grid's receipt column is updated in place, so it matches the database
                ' without running the search again.
                If Riga.Cells(0).Value = TextBox3.Text Then Riga.Cells(2).Value = TextBox23.Text
            Next
            MsgBox("Numero Scontrino Modificato!", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        If Modifica("Modificare il Numero Cassa della Lista ID: " & TextBox3.Text & " ?", "UPDATE StoricoListaVendite SET NumeroCassa=@p0 WHERE IDLista=@p1", TextBox21.Text, Val(TextBox3.Text)) Then
            For Each Riga As DataGridViewRow In DataGridView0.Rows
                ' Column 5 of the top grid shows the cash register, updated in place.
                If Riga.Cells(0).Value = TextBox3.Text Then Riga.Cells(5).Value = TextBox21.Text
            Next
            MsgBox("Numero Cassa Modificato!", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If Modifica("Modificare il riferimento alla Tessera Sanitaria della Lista ID: " & TextBox3.Text & " ?", "UPDATE StoricoListaVendite SET TesseraSanitaria=@p0 WHERE IDLista=@p1", TextBox20.Text, Val(TextBox3.Text)) Then
            MsgBox("Riferimento alla Tessera Sanitaria Modificato!", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If TextBox4.Text = "" And TextBox3.Text <> "" Then
            MsgBox("Selezionare una singola spesa.", MsgBoxStyle.Exclamation)
        ElseIf Modifica("Modificare il Tipo di Spesa della singola spesa Descrizione: " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " ?", "UPDATE StoricoListaVendite SET TipoSpesa=@p0 WHERE IDLista=@p1 AND ID=@p2", ComboBox1.Text, Val(TextBox3.Text), Val(TextBox4.Text)) Then
            DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value = ComboBox1.Text
            MsgBox("Tipo di Spesa Modificata!", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' A swiped card may give more than 16 characters. Cutting it to 16 sets the text again,
        ' and that second change triggers the fiscal-code check in TextBox20_TextChanged.
        TextBox20.Text = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria", "")
        If TextBox20.Text.Length > 16 Then TextBox20.Text = TextBox20.Text.Substring(0, 16)
    End Sub

    Private Sub TextBox20_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox20.TextChanged
        ' The fiscal code checked as the Access screen checks it.
        If TextBox20.Text.Length = 16 AndAlso Not StoricoListaVendite.controlloCODFISC(TextBox20.Text) Then MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        MsgBox("Il Campo assume i seguenti valori:" & vbCrLf & vbCrLf & "TK = Ticket" & vbCrLf & "FC = Farmaco, anche omeopatico" & vbCrLf & "FV = Farmaco per uso veterinario" & vbCrLf & "SV = Spese veterinarie" & vbCrLf &
               "SP = Prestazioni Sanitarie" & vbCrLf & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & "AS = Farmacia dei servizi" & vbCrLf & "SR = Prestazioni specialistiche, diagnostiche e strumentali" & vbCrLf &
               "CT = Cure Termali" & vbCrLf & "PI = Protesica e integrativa" & vbCrLf & "IC = Chirurgia e medicina estetica" & vbCrLf & "AA = Altre spese", MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' The Sistema TS screens work on the Access database.
        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Non si dispone del Modulo Contabilità!" & Chr(13) & Chr(10) & "Impossibile accedere al Sistema TS.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Closing disposes the default instance, so the next reference creates a fresh form and
        ' the screen opens from scratch.
        SistemaTSGestione.Close()
        SistemaTSGestione.MdiParent = Principale
        SistemaTSGestione.Show()
    End Sub

End Class
