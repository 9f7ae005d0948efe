Imports System.IO
Imports MySql.Data.MySqlClient

' The list of the e-invoices on MariaDB (the ELENCO tab), as FatturePA.RiempiGrigliaFatture.vb and
' FatturePA.ImpostaArchiviata.vb have it on the Access files: the search by year and numbering, the row
' picked, the states set and undone, the PEC account and the send (through FatturePA.InviaPEC), and a
' saved document loaded back.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    Private Sub CheckBox53_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox53.CheckedChanged, ComboBox69.SelectedIndexChanged
        If CheckBox53.Checked Then filtroanno()
    End Sub

    Private Sub Button59_Click(sender As Object, e As EventArgs) Handles Button59.Click
        riempiGRIGLIAfatture()
    End Sub

    ''' <summary>
    ''' Fills the list with the e-invoices of the ticked year and numbering, in the columns of
    ''' FatturePA's list: ID, invoice, number, date, numbering, customer (code and name), document,
    ''' generated, signed, sender's code, sent, archived, plain and XML texts, file and signed file
    ''' (green when the signed file is in the archive's File folder, red when it is not).
    ''' </summary>
    Public Sub riempiGRIGLIAfatture()
        DataGridView23.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New MySqlCommand("SELECT FE.ID,FE.FattID,FE.Numero,CONCAT(FE.Giorno,'/',FE.Mese,'/',FE.Anno),FE.Numerazione," &
            "(SELECT CONCAT(IDCodiceCC,' ',IF(PGCC='SI',DenominazioneCC,CONCAT(NomeCC,' ',CognomeCC))) FROM FattureElettronicheIntestazioneSalvaCC WHERE IDFattura=FE.ID LIMIT 1)," &
            "FE.DOC,FE.Generata,FE.Firmata,(SELECT IDCodice FROM FattureElettronicheIntestazioneSalvaDT WHERE IDFattura=FE.ID LIMIT 1)," &
            "FE.Spedita,FE.Archiviata,FE.ModChiaro,FE.ModXML,FE.NomeFile,FE.FileFirmato FROM FattureElettroniche FE " &
            "WHERE (@Anno IS NULL OR FE.Anno=@Anno) AND (@Numerazione IS NULL OR FE.Numerazione=@Numerazione) ORDER BY FE.ID", objConnection)
        cmd.Parameters.AddWithValue("@Anno", If(CheckBox52.Checked AndAlso ComboBox70.Text <> "", CObj(ComboBox70.Text), DBNull.Value))
        cmd.Parameters.AddWithValue("@Numerazione", If(CheckBox53.Checked, CObj(ComboBox69.Text), DBNull.Value))
        Dim rd As MySqlDataReader = cmd.ExecuteReader()
        While rd.Read()
            Dim riga As Integer = DataGridView23.Rows.Add()
            For c As Integer = 0 To 15
                DataGridView23.Item(c, riga).Value = rd(c).ToString
            Next
            DataGridView23.Item(15, riga).Style.BackColor = If(File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\File\" & rd(15).ToString), Color.GreenYellow, Color.Red)
        End While
        rd.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The ID, number and date of the row clicked, for the send's question.
    ''' </summary>
    Private Sub DataGridView23_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView23.CellClick
        TextBox344.Text = DataGridView23.Item(1, DataGridView23.CurrentRow.Index).Value
        TextBox345.Text = DataGridView23.Item(2, DataGridView23.CurrentRow.Index).Value
        TextBox346.Text = DataGridView23.Item(3, DataGridView23.CurrentRow.Index).Value
    End Sub

    ''' <summary>
    ''' The SET buttons of the list: each asks, sets the state of the selected e-invoice and
    ''' reloads the list.
    ''' </summary>
    Private Sub ImpostaStatoDallElenco(sender As Object, e As EventArgs) Handles Button60.Click, Button61.Click, Button62.Click, Button63.Click, Button64.Click, Button65.Click, Button66.Click, Button67.Click
        Dim stati As New Dictionary(Of Button, KeyValuePair(Of String, Action)) From {
            {Button60, New KeyValuePair(Of String, Action)("GENERATA", Sub() ImpostaGenerata("SI"))},
            {Button61, New KeyValuePair(Of String, Action)("NON GENERATA", Sub() ImpostaGenerata("NO"))},
            {Button62, New KeyValuePair(Of String, Action)("FIRMATA", Sub() ImpostaFirma("SI"))},
            {Button63, New KeyValuePair(Of String, Action)("NON FIRMATA", Sub() ImpostaFirma("NO"))},
            {Button64, New KeyValuePair(Of String, Action)("TRASMESSA", Sub() ImpostaStato("Spedita", "SI"))},
            {Button65, New KeyValuePair(Of String, Action)("NON TRASMESSA", Sub() ImpostaStato("Spedita", "NO"))},
            {Button66, New KeyValuePair(Of String, Action)("ARCHIVIATA", Sub() ImpostaArchiviata("SI"))},
            {Button67, New KeyValuePair(Of String, Action)("NON ARCHIVIATA", Sub() ImpostaArchiviata("NO"))}}
        Dim stato As KeyValuePair(Of String, Action) = stati(CType(sender, Button))
        If MsgBox("Impostare la fattura Selezionata come " & stato.Key & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            stato.Value.Invoke()
            riempiGRIGLIAfatture()
        End If
    End Sub

    ''' <summary>
    ''' Sets one state column (Generata, Firmata, Spedita) of the selected e-invoice, and with it
    ''' FileFirmato when a signed file's name is given.
    ''' </summary>
    Private Sub ImpostaStato(ByVal Colonna As String, ByVal Val As String, Optional ByVal FileFirmato As String = Nothing)
        Dim ID As Integer = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New MySqlCommand("UPDATE FattureElettroniche SET " & Colonna & "=@Val" & If(FileFirmato Is Nothing, "", ",FileFirmato=@File") & " WHERE ID=@ID", objConnection)
        cmd.Parameters.AddWithValue("@Val", Val)
        If FileFirmato IsNot Nothing Then cmd.Parameters.AddWithValue("@File", FileFirmato)
        cmd.Parameters.AddWithValue("@ID", ID)
        cmd.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Generated: with "SI" the XML (column 13) can first be written under its name (column 14)
    ''' into a folder picked, replacing the file there only if the user agrees.
    ''' </summary>
    Private Sub ImpostaGenerata(ByVal Val As String)
        If Val = "SI" AndAlso MsgBox("Generare adesso il file .xml?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            FolderBrowserDialog1.SelectedPath = Application.StartupPath
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim nome As String = FolderBrowserDialog1.SelectedPath & "\" & DataGridView23.Item(14, DataGridView23.CurrentRow.Index).Value
                If File.Exists(nome) Then
                    If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
                File.WriteAllText(nome, DataGridView23.Item(13, DataGridView23.CurrentRow.Index).Value)
                MsgBox("File " & DataGridView23.Item(14, DataGridView23.CurrentRow.Index).Value & " Generato.", MsgBoxStyle.Information)
            End If
        End If
        ImpostaStato("Generata", Val)
    End Sub

    ''' <summary>
    ''' Signed: with "SI" the signed file picked is copied into the archive's File folder and its
    ''' name kept; with "NO" the name is cleared (the copy stays).
    ''' </summary>
    Private Sub ImpostaFirma(ByVal Val As String)
        Dim nome As String = ""
        If Val = "SI" Then
            OpenFileDialog1.Title = "Selezionare il file firmato."
            If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Not File.Exists(OpenFileDialog1.FileName) Then
                MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            nome = Path.GetFileName(OpenFileDialog1.FileName)
            Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\File")
            File.Copy(OpenFileDialog1.FileName, Principale.PercorsoDati & "\ArchivioFtPA\File\" & nome, True)
        End If
        ImpostaStato("Firmata", Val, nome)
    End Sub

    Private Sub Button68_Click(sender As Object, e As EventArgs) Handles Button68.Click
        TextBox341.Text = "sdi01@pec.fatturapa.it"
    End Sub

    Private Function CredenzialiPECValide() As Boolean
        Return TextBox342.Text <> "" AndAlso TextBox343.Text <> "" AndAlso TextBox341.Text.Contains("@")
    End Function

    Private Sub Button69_Click(sender As Object, e As EventArgs) Handles Button69.Click
        If CredenzialiPECValide() Then
            SaveCredenzialiPEC()
        Else
            MsgBox("Le Credenziali indicate non sono valide! Controllare le credenziali e riprovare.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Sends the signed file of the selected e-invoice to the PEC address, through the SMTP
    ''' server of the PEC settings, and marks it sent.
    ''' </summary>
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not CredenzialiPECValide() Then
            MsgBox("Inserire i dati relativi alla PEC", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim firmato As String = DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value.ToString
        If firmato = "" Then
            MsgBox("Associare un file XML Firmato per poter proseguire con l'invio.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Spedire la Fattura ID:" & TextBox344.Text & " N°" & TextBox345.Text & " Data:" & TextBox346.Text & " All'indirizzo di PEC " & TextBox341.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If FatturePA.InviaPEC(TextBox347.Text, TextBox348.Text, TextBox342.Text, TextBox343.Text, TextBox341.Text, "Fatturazione Elettronica XML", "", Principale.PercorsoDati & "\ArchivioFtPA\File\" & firmato) Then
                ImpostaStato("Spedita", "SI")
                MsgBox("PEC Inviata Correttamente.", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PEC address and password boxes show a hint while empty; the password is masked unless
    ''' CheckBox54 (Mostra Password) is ticked.
    ''' </summary>
    Private Sub TextBox342_Enter(sender As Object, e As EventArgs) Handles TextBox342.Enter
        If TextBox342.Text = "tuo indirizzo pec" Then TextBox342.Text = ""
    End Sub

    Private Sub TextBox342_Leave(sender As Object, e As EventArgs) Handles TextBox342.Leave
        If TextBox342.Text = "" Then TextBox342.Text = "tuo indirizzo pec"
    End Sub

    Private Sub TextBox343_Enter(sender As Object, e As EventArgs) Handles TextBox343.Enter
        If TextBox343.Text = "tua password pec" Then TextBox343.Text = ""
    End Sub

    Private Sub TextBox343_Leave(sender As Object, e As EventArgs) Handles TextBox343.Leave
        If TextBox343.Text = "" Then TextBox343.Text = "tua password pec"
    End Sub

    Private Sub TextBox343_TextChanged(sender As Object, e As EventArgs) Handles TextBox343.TextChanged, CheckBox54.CheckedChanged
        TextBox343.UseSystemPasswordChar = TextBox343.Text <> "tua password pec" AndAlso Not CheckBox54.Checked
    End Sub

    ''' <summary>
    ''' A country code typed that is in the list selects it.
    ''' </summary>
    Private Sub Paese_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged, ComboBox2.TextChanged, ComboBox3.TextChanged, ComboBox6.TextChanged, ComboBox7.TextChanged, ComboBox8.TextChanged, ComboBox9.TextChanged
        Dim paese As ComboBox = CType(sender, ComboBox)
        If paese.Items.Contains(paese.Text) AndAlso Not paese.Text.Equals(paese.SelectedItem) Then paese.SelectedItem = paese.Text
    End Sub

    ''' <summary>
    ''' A saved document, double clicked in the list, loaded back into the composer.
    ''' </summary>
    Private Sub DataGridView20_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView20.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        TextBox57.Text = DataGridView20.Item(1, e.RowIndex).Value
        TextBox147.Text = DataGridView20.Item(2, e.RowIndex).Value
        TextBox9.Text = DataGridView20.Item(0, e.RowIndex).Value
        CaricaDatiDocumento()
    End Sub

End Class
