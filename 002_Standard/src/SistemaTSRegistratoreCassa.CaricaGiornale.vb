Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions

' The imports of the cash-register journals that share one layout, and the list's bulk actions.
Partial Public Class SistemaTSRegistratoreCassa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a register's journal exported as text, receipt by receipt. A line holding Inizio opens
    ''' a receipt; on its lines the number is the first number after Numero, the date the first
    ''' dd/mm/yy(yy), the fiscal code the 16 characters after CF (on that line or the next), the
    ''' device the last three digits of the number after Cassa, the total the amount after Totale.
    ''' A receipt with all five is stored (InserisciScontrinodaFile); one without the fiscal code is
    ''' left out, as in the other journals.
    ''' </summary>
    Private Sub CaricaGiornale(ByVal File1 As String, ByVal Inizio As String, ByVal Totale As String, ByVal Numero As String, ByVal CF As String, ByVal Cassa As String)
        Dim Campi(4) As String ' fiscal code, number, device, total, date
        Dim CFaCapo As Boolean = False
        For Each Riga As String In File.ReadAllLines(File1)
            If Riga.Contains(Inizio) Then Campi = New String(4) {}
            Dim Dopo As Func(Of String, String) = Function(Etichetta) Riga.Substring(Riga.IndexOf(Etichetta) + Etichetta.Length)
            If CFaCapo Then Campi(0) = Regex.Match(Riga.ToUpper, "[A-Z0-9]{16}").Value
            CFaCapo = False
            If Riga.Contains(CF) Then
                Campi(0) = Regex.Match(Dopo(CF).ToUpper, "[A-Z0-9]{16}").Value
                CFaCapo = Campi(0) = ""
            End If
            If Riga.Contains(Totale) Then Campi(3) = Regex.Match(Dopo(Totale), "\d+([.,]\d+)?").Value
            If Riga.Contains(Numero) Then Campi(1) = Regex.Match(Dopo(Numero), "\d+").Value
            If Riga.Contains(Cassa) Then Campi(2) = Strings.Right(Regex.Match(Dopo(Cassa), "\d+").Value, 3)
            If Campi(4) = "" Then Campi(4) = Regex.Match(Riga, "\b\d{1,2}[/.-]\d{1,2}[/.-](\d{4}|\d{2})\b").Value
            If Not Campi.Contains("") AndAlso Not Campi.Contains(Nothing) Then
                InserisciScontrinodaFile(Campi(0), Campi(1), Campi(2), Campi(3), CDate(Campi(4).Replace(".", "/").Replace("-", "/")))
                Campi = New String(4) {}
            End If
        Next
        FineImportazione()
    End Sub

    ''' <summary>
    ''' The receipts of a register's CSV export, read into its temporary table (Travasa): the rows of
    ''' each date and receipt number are one receipt, whose total is the sum of their prices.
    ''' </summary>
    Private Sub CaricaDaTabellaTemp(ByVal File1 As String, ByVal Tabella As String, ByVal Travasa As Action(Of String))
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Call New OleDbCommand("DELETE * FROM " & Tabella, objConnection).ExecuteNonQuery()
        objConnection.Close()
        Travasa(File1)
        objConnection.Open()
        Dim Scontrini As New List(Of Object())
        Dim lettore As OleDbDataReader = New OleDbCommand("SELECT max(CodiceFiscale),NumeroScontrino,max(Dispositivo),sum(Prezzo),Data FROM " & Tabella & " GROUP BY Data,NumeroScontrino ORDER BY Data,NumeroScontrino", objConnection).ExecuteReader
        Do While lettore.Read
            Scontrini.Add({lettore(0).ToString, lettore(1).ToString, lettore(2).ToString, lettore(3).ToString, CDate(lettore(4))})
        Loop
        lettore.Close()
        For Each Scontrino As Object() In Scontrini
            InserisciScontrinodaFile(Scontrino(0), Scontrino(1), Scontrino(2), Scontrino(3), Scontrino(4))
        Next
        objConnection.Close()
        FineImportazione()
    End Sub

    ''' <summary>The end of an import: how many receipts were stored and found already, the counters reset.</summary>
    Private Sub FineImportazione()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da " & NomeCassa & " : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' The register chosen, as the handlers of the other registers set it: its logo, the table of
    ''' its receipts, its name and texts, and the five texts its file must hold (the last one also
    ''' counts the receipts).
    ''' </summary>
    Private Sub ImpostaCassa(ByVal Logo As PictureBox, ByVal Tabella As String, ByVal Nome As String, ByVal TipoFile As String, ByVal Verifica As String(), ByVal Controllo As String)
        DataGridView6.Rows.Clear()
        PictureBox8.Image = Logo.Image
        TabCassa = Tabella
        NomeCassa = Nome
        Label57.Text = "File " & TipoFile & " esportato da " & NomeCassa
        Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
        Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file " & TipoFile & " contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file " & TipoFile & " e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
        VerificaS01 = Verifica(0)
        VerificaS02 = Verifica(1)
        VerificaS03 = Verifica(2)
        VerificaS04 = Verifica(3)
        VerificaS05 = Verifica(4)
        StringadiControllo = Controllo
        ComboBox4.Text = NomeCassa
    End Sub

    Private Sub RadioButton21_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton21.CheckedChanged
        If RadioButton21.Checked Then ImpostaCassa(PictureBox15, "StoricoTempNettuna700", "Nettuna 700", "CSV", {"Matricola", "Descrizione", "Prezzo", "Num.Scontrino", "Data"}, ":")
    End Sub

    Private Sub RadioButton60_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton60.CheckedChanged
        If RadioButton60.Checked Then ImpostaCassa(PictureBox83, "StoricoTempMCTOverTouch", "MCT Over Touch", "TXT", {"                            EURO", "TOTALE lmn", "NR.", "C.F.:", " R8 "}, "TOTALE lmn")
    End Sub

    Private Sub RadioButton61_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton61.CheckedChanged
        If RadioButton61.Checked Then ImpostaCassa(PictureBox84, "StoricoTempMicrelecMi310", "Micrelec Mi310", "TXT", {"                            EURO", "TOTALE ", "SCONTRINO FISCALE", "C.F.", "CASSA "}, "TOTALE ")
    End Sub

    Private Sub RadioButton62_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton62.CheckedChanged
        If RadioButton62.Checked Then ImpostaCassa(PictureBox85, "StoricoTempEmotiqNote", "Emotiq Note", "TXT", {"                            EURO", "TOTALE COMPLESSIVO", "DOCUMENTO N.", "CODICE FISCALE: ", "CASSA "}, "TOTALE COMPLESSIVO")
    End Sub

    Private Sub RadioButton63_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton63.CheckedChanged
        If RadioButton63.Checked Then ImpostaCassa(PictureBox63, "StoricoTempSAREMAXTX", "SAREMA XTX", "TXT", {"                    EURO", "TOTALE EURO", "SCONTRINO N.", "C.F.", "MATRICOLA"}, "TOTALE EURO")
    End Sub

    Private Sub RadioButton64_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton64.CheckedChanged
        If RadioButton64.Checked Then ImpostaCassa(PictureBox64, "StoricoTempEditEPM", "Edit EPM", "TXT", {"                    EURO", "SC.N.", "TOTALE EURO", "C.F.", "     ZR "}, "TOTALE EURO")
    End Sub

    Private Sub RadioButton65_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton65.CheckedChanged
        If RadioButton65.Checked Then ImpostaCassa(PictureBox65, "StoricoTempSmartyTop", "Smarty Top", "TXT", {"                    EURO", "SC.FISC.", "TOTALE EURO", "C.F.", "     ST "}, "TOTALE EURO")
    End Sub

    Private Sub RadioButton66_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton66.CheckedChanged
        If RadioButton66.Checked Then ImpostaCassa(PictureBox66, "StoricoTempMicrelecEdoplus", "Micrelec Edoplus", "TXT", {"                           EURO", "TOTALE  ", "DOCUMENTO N.", "C.F.", " ## "}, "TOTALE  ")
    End Sub

    Private Sub NumericUpDown7_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown7.ValueChanged
        ' An amount given is an amount to search for.
        CheckBox33.Checked = True
    End Sub

    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        If TextBox55.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", MsgBoxStyle.Exclamation)
        ElseIf MsgBox("Modificare il documento selezionato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ModificaRigaSelezionata()
        End If
    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        ' The state chosen for the selected document: Inoltrato (1) or Da Inoltrare (0).
        If TextBox55.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim comando As New OleDbCommand("UPDATE " & TabCassa & " SET Inviato=? WHERE ID=?", objConnection)
            comando.Parameters.AddWithValue("?", If(RadioButton22.Checked, 1, 0))
            comando.Parameters.AddWithValue("?", TextBox55.Text)
            comando.ExecuteNonQuery()
        Finally
            objConnection.Close()
        End Try
        MsgBox("Il documento è stato modificato.", MsgBoxStyle.Information)
        RiempiListaDaTABCassa()
    End Sub

    ''' <summary>
    ''' One column of TabCassa set, for each document of the list shown (only those 'Da Inoltrare'
    ''' when SoloDaInoltrare), to the value given for its row; then the list is reloaded.
    ''' </summary>
    Private Sub AggiornaElenco(ByVal Colonna As String, ByVal Valore As Func(Of Integer, Object), ByVal SoloDaInoltrare As Boolean)
        If DataGridView6.RowCount = 0 Then
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Modificare tutti i documenti" & If(SoloDaInoltrare, " 'Da Inoltrare'", "") & " dell'elenco visualizzato?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            For i As Integer = 0 To DataGridView6.RowCount - 1
                If SoloDaInoltrare AndAlso DataGridView6.Item(6, i).Value <> "Da Inoltrare" Then Continue For
                Dim comando As New OleDbCommand("UPDATE " & TabCassa & " SET " & Colonna & "=? WHERE ID=?", objConnection)
                comando.Parameters.AddWithValue("?", Valore(i))
                comando.Parameters.AddWithValue("?", DataGridView6.Item(0, i).Value)
                comando.ExecuteNonQuery()
            Next
        Finally
            objConnection.Close()
        End Try
        MsgBox("Operazione Terminata!", MsgBoxStyle.Information)
        RiempiListaDaTABCassa()
    End Sub

    Private Sub Button66_Click(sender As Object, e As EventArgs) Handles Button66.Click
        ' RIMUOVI: the text of TextBox82 taken out of the document numbers.
        AggiornaElenco("NumeroDocumento", Function(i) DataGridView6.Item(3, i).Value.ToString.Replace(TextBox82.Text, ""), True)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AggiornaElenco("Inviato", Function(i) 1, True)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        AggiornaElenco("Inviato", Function(i) 0, False)
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        MsgBox("Segna come 'Inoltrato' TUTTI i documenti 'Da Inoltrare' dell'elenco Visualizzato (per esempio quelli già inviati con un altro programma).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox87_Click(sender As Object, e As EventArgs) Handles PictureBox87.Click
        MsgBox("Segna come 'Da Inoltrare' TUTTI i documenti dell'elenco Visualizzato, così che l'invio multiplo li invii di nuovo.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox88_Click(sender As Object, e As EventArgs) Handles PictureBox88.Click
        MsgBox("Richiede l'esito di TUTTI i documenti inoltrati dell'elenco Visualizzato e lo salva nella lista.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox89_Click(sender As Object, e As EventArgs) Handles PictureBox89.Click
        MsgBox("Ritira, se disponibili, all'interno di una cartella desiderata Tutte le ricevute in PDF con all'interno l'esito dell'operazione." & vbNewLine & "La ricevutà potrebbe non essere disponibile in tempi brevi dall'invio dell'operazione.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button67_Click(sender As Object, e As EventArgs) Handles Button67.Click
        ' SCARICA TUTTI I PDF: the PDF receipt of each protocol of the list, in the folder chosen.
        If DataGridView6.RowCount = 0 Then
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK OrElse Not Directory.Exists(FolderBrowserDialog1.SelectedPath) Then Exit Sub
        PDFpronti = 0
        PDFnonpronti = 0
        ProgressBar7.Maximum = DataGridView6.RowCount
        ProgressBar7.Value = 0
        For i As Integer = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(8, i).Value & "" <> "" Then RichiediDPFRichiestaMiltipla(FolderBrowserDialog1.SelectedPath, DataGridView6.Item(8, i).Value)
            ProgressBar7.Value += 1
        Next
        MsgBox("Operazione completata! PDF pronti:" & PDFpronti & " - NON pronti:" & PDFnonpronti, MsgBoxStyle.Information)
        ProgressBar7.Value = 0
    End Sub

    Private Sub Button68_Click(sender As Object, e As EventArgs) Handles Button68.Click
        ' RICHIEDI TUTTI GLI ESITI: the outcome (error details) of each protocol of the list, saved.
        If DataGridView6.RowCount = 0 Then
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ProgressBar7.Maximum = DataGridView6.RowCount
        ProgressBar7.Value = 0
        For i As Integer = 0 To DataGridView6.RowCount - 1
            Dim Protocollo As String = DataGridView6.Item(8, i).Value & ""
            If Protocollo <> "" Then
                Dim Esito As String = RecuperaDettaglioErroreCassa(Protocollo)
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                Try
                    Dim comando As New OleDbCommand("UPDATE " & TabCassa & " SET CodEsito=? WHERE Protocollo=?", objConnection)
                    comando.Parameters.AddWithValue("?", If(Esito, ""))
                    comando.Parameters.AddWithValue("?", Protocollo)
                    comando.ExecuteNonQuery()
                Finally
                    objConnection.Close()
                End Try
            End If
            ProgressBar7.Value += 1
        Next
        ProgressBar7.Value = 0
        RiempiListaDaTABCassa()
    End Sub
End Class
