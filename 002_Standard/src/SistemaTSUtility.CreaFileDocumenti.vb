Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class SistemaTSUtility
    Inherits System.Windows.Forms.Form

#Region " Righe dei file XLS e XML "
    ''' <summary>
    ''' The header of the files that Invio da Registratore di Cassa imports: Scontrini XLS (with the
    ''' device) or Fatture XLS (with the name).
    ''' </summary>
    Private Function IntestazioneXLS(ByVal Scontrini As Boolean) As String
        If Scontrini Then
            Return "NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale" & vbCrLf
        End If
        Return "NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale" & vbCrLf
    End Function

    ''' <summary>
    ''' One row of those files. Each row starts with a space; only the first 10 characters of the
    ''' culture-formatted date are kept.
    ''' </summary>
    Private Function RigaXLS(ByVal Numero As String, ByVal Data As Date, ByVal Importo As String, ByVal Quarta As String, ByVal CodiceFiscale As String) As String
        Return " " & Numero & vbTab & Data.ToString.Substring(0, 10) & vbTab & Principale.ControlloDecimali(Importo) & vbTab & Quarta & vbTab & CodiceFiscale & vbCrLf
    End Function

    ''' <summary>
    ''' The start of the XML file (XML Multiplo of Invio da Registratore di Cassa): the owner's data.
    ''' </summary>
    Private Function IntestazioneXML() As String
        Dim strHtml As String = "<precompilata>" & vbCrLf
        strHtml += vbTab & "<proprietario>" & vbCrLf
        strHtml += vbTab & vbTab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbCrLf
        strHtml += vbTab & vbTab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbCrLf
        strHtml += vbTab & vbTab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbCrLf
        strHtml += vbTab & vbTab & "<cfProprietario>" & CodFiscP & "</cfProprietario>" & vbCrLf
        strHtml += vbTab & "</proprietario>" & vbCrLf
        Return strHtml
    End Function

    ''' <summary>
    ''' One document of the XML file: a first sending (I) of one AD expense, the date used for both
    ''' emission and payment (yyyy-MM-dd).
    ''' </summary>
    Private Function DocumentoSpesaXML(ByVal DataRicevuta As Date, ByVal Dispositivo As String, ByVal NumeroDocumento As String, ByVal CodFiscC As String, ByVal Importo As String) As String
        Dim strHtml As String = "<documentoSpesa>" & vbCrLf
        strHtml += vbTab & "<idSpesa>" & vbCrLf
        strHtml += vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbCrLf
        strHtml += vbTab & vbTab & "<dataEmissione>" & DataRicevuta.ToString("yyyy-MM-dd") & "</dataEmissione>" & vbCrLf
        strHtml += vbTab & vbTab & "<numDocumentoFiscale>" & vbCrLf
        strHtml += vbTab & vbTab & vbTab & "<dispositivo>" & Dispositivo & "</dispositivo>" & vbCrLf
        strHtml += vbTab & vbTab & vbTab & "<numDocumento>" & NumeroDocumento & "</numDocumento>" & vbCrLf
        strHtml += vbTab & vbTab & "</numDocumentoFiscale>" & vbCrLf
        strHtml += vbTab & "</idSpesa>" & vbCrLf
        strHtml += vbTab & "<dataPagamento>" & DataRicevuta.ToString("yyyy-MM-dd") & "</dataPagamento>" & vbCrLf
        strHtml += vbTab & "<flagOperazione>I</flagOperazione>" & vbCrLf
        strHtml += vbTab & "<cfCittadino>" & CodFiscC & "</cfCittadino>" & vbCrLf
        strHtml += vbTab & "<voceSpesa>" & vbCrLf
        strHtml += vbTab & vbTab & " <tipoSpesa>AD</tipoSpesa>" & vbCrLf
        strHtml += vbTab & vbTab & " <importo>" & Importo.Replace(",", ".") & "</importo>" & vbCrLf
        strHtml += vbTab & "</voceSpesa>" & vbCrLf
        strHtml += "</documentoSpesa>" & vbCrLf
        Return strHtml
    End Function
#End Region

    ''' <summary>
    ''' CREA FILE XLS (SCONTRINI): the sheet's rows as receipts of the device in TextBox69.
    ''' </summary>
    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Or TextBox69.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Creare il file XLS degli scontrini (Dispositivo " & TextBox69.Text & ") secondo i dati indicati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            CreaFileXLS(TextBox69.Text)
        End If
    End Sub

#Region " Moduli "
    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' SCEGLI STAMPANTE: the printer chosen prints both modules.
    ''' </summary>
    Private Sub Button62_Click(sender As Object, e As EventArgs) Handles Button62.Click
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument2.PrinterSettings = PrintDocument1.PrinterSettings
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        StampaModulo(PictureBox56.Image, e)
    End Sub

    Private Sub PrintDocument2_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument2.PrintPage
        StampaModulo(PictureBox55.Image, e)
    End Sub

    ''' <summary>
    ''' The module's image on one page, as large as the margins allow, in its own proportions.
    ''' </summary>
    Private Sub StampaModulo(ByVal Modulo As Image, ByVal e As PrintPageEventArgs)
        Dim Scala As Double = Math.Min(e.MarginBounds.Width / Modulo.Width, e.MarginBounds.Height / Modulo.Height)
        e.Graphics.DrawImage(Modulo, e.MarginBounds.Left, e.MarginBounds.Top, CInt(Modulo.Width * Scala), CInt(Modulo.Height * Scala))
        e.HasMorePages = False
    End Sub
#End Region

#Region " File dai documenti del programma "
    ''' <summary>
    ''' SCEGLI CARTELLA: where CREA FILE saves.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        FolderBrowserDialog1.ShowDialog()
        If Directory.Exists(FolderBrowserDialog1.SelectedPath) Then
            TextBox44.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub RadioButton43_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton43.CheckedChanged, RadioButton44.CheckedChanged, RadioButton45.CheckedChanged
        ' The list belongs to the type it was searched for.
        DataGridView5.Rows.Clear()
        TextBox77.Text = ""
    End Sub

    Private Sub RadioButton46_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton46.CheckedChanged, RadioButton47.CheckedChanged
        Button57.Text = If(RadioButton47.Checked, "CREA FILE XML", "CREA FILE XLS")
    End Sub

    ''' <summary>
    ''' CERCA DOCUMENTI: the documents of the year in NumericUpDown8 and of the type chosen
    ''' (RadioButton43 receipts, 44 invoices, 45 fiscal receipts) that can be sent: with a
    ''' 16-character fiscal code and, for receipts, the cash register. Columns: 0 number, 1 date, 2
    ''' amount, 3 fiscal code; the row's Tag holds the device (the register, 1 for invoices and
    ''' fiscal receipts). Amounts as Gestione Trasmissione Dati sends them.
    ''' </summary>
    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click
        DataGridView5.Rows.Clear()
        Dim Anno As Integer = NumericUpDown8.Value
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If RadioButton43.Checked Then
            Dim comando As New OleDbCommand("SELECT max(NumScontrino),min(DataLista),sum(Qta*PrezzoUnitario),max(TesseraSanitaria),max(NumeroCassa) FROM StoricoListaVendite WHERE DataLista>=? AND DataLista<? GROUP BY IDLista ORDER BY IDLista", objConnection)
            comando.Parameters.AddWithValue("?", New Date(Anno, 1, 1))
            comando.Parameters.AddWithValue("?", New Date(Anno + 1, 1, 1))
            Dim lettore As OleDbDataReader = comando.ExecuteReader
            Do While lettore.Read
                AggiungiDocumento(lettore(0) & "", CDate(lettore(1)), CDbl(lettore(2)), lettore(3) & "", lettore(4) & "")
            Loop
            lettore.Close()
        Else
            Dim Tabelle As String() = If(RadioButton44.Checked, {"Fatture", "ClienteFattura", "ContenutoFattura"}, {"RicevuteFiscali", "ClienteRicevutaFiscale", "ContenutoRicevutaFiscale"})
            Dim comando As New OleDbCommand("SELECT F.ID,F.Numero,F.Giorno,F.Mese,F.Anno,C.CF FROM " & Tabelle(0) & " F LEFT JOIN " & Tabelle(1) & " C ON C.Fattura=F.ID WHERE F.Anno=? ORDER BY F.ID", objConnection)
            comando.Parameters.AddWithValue("?", Anno)
            Dim lettore As OleDbDataReader = comando.ExecuteReader
            Do While lettore.Read
                ' Each line at its price with VAT, rounded to the cent, times its quantity.
                Dim Totale As Double = 0
                Dim righe As New OleDbCommand("SELECT Quantità,Prez3,AliquotaIVA FROM " & Tabelle(2) & " WHERE Fattura=?", objConnection)
                righe.Parameters.AddWithValue("?", lettore(0))
                Dim riga As OleDbDataReader = righe.ExecuteReader
                Do While riga.Read
                    Totale += riga(0) * Math.Round(riga(1) + riga(1) * riga(2), 2)
                Loop
                riga.Close()
                AggiungiDocumento(lettore(1) & "", New Date(lettore(4), lettore(3), lettore(2)), Totale, lettore(5) & "", "1")
            Loop
            lettore.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        TextBox77.Text = DataGridView5.RowCount
        If DataGridView5.RowCount = 0 Then
            MsgBox("Nessun documento con Codice Fiscale nell'anno " & Anno & ".", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub AggiungiDocumento(ByVal Numero As String, ByVal Data As Date, ByVal Importo As Double, ByVal CodiceFiscale As String, ByVal Dispositivo As String)
        If Numero = "" Or CodiceFiscale.Length <> 16 Or Dispositivo = "" Then Exit Sub
        Dim i As Integer = DataGridView5.Rows.Add(Numero, Data.ToString("dd/MM/yyyy"), Principale.ControlloDecimali(Math.Round(Importo, 2)), CodiceFiscale.ToUpper)
        DataGridView5.Rows(i).Tag = Dispositivo
    End Sub

    ''' <summary>
    ''' CREA FILE: the documents listed, as an XLS or (not in the demo version) an XML file, in the
    ''' folder chosen.
    ''' </summary>
    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click
        If DataGridView5.RowCount = 0 Then
            MsgBox("Nessun documento nell'elenco: premere CERCA DOCUMENTI.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not Directory.Exists(TextBox44.Text) Then
            MsgBox("Scegliere la cartella dove salvare il file.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If RadioButton47.Checked And Principale.TextBoxDEMO.Text = "1" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere alla creazione di questo file.", MsgBoxStyle.Information)
            Exit Sub
        End If
        CreaFileDocumenti(RadioButton47.Checked)
    End Sub

    ''' <summary>
    ''' Writes DataGridView5's documents as the files CreaFileXLS and CreaFileXML make, named
    ''' FileXLS_/FileXML_ and the time (yyyyMMddHHmmss).
    ''' </summary>
    Private Sub CreaFileDocumenti(ByVal XML As Boolean)
        Dim Scontrini As Boolean = RadioButton43.Checked
        Dim Testo As String = If(XML, IntestazioneXML(), IntestazioneXLS(Scontrini))
        ProgressBar3.Maximum = DataGridView5.RowCount
        ProgressBar3.Value = 0
        For Each Riga As DataGridViewRow In DataGridView5.Rows
            Dim Data As Date = CDate(Riga.Cells(1).Value)
            If XML Then
                Testo += DocumentoSpesaXML(Data, Riga.Tag, Riga.Cells(0).Value, Riga.Cells(3).Value, Riga.Cells(2).Value)
            Else
                Testo += RigaXLS(Riga.Cells(0).Value, Data, Riga.Cells(2).Value, If(Scontrini, Riga.Tag, "---"), Riga.Cells(3).Value)
            End If
            ProgressBar3.Value += 1
        Next
        If XML Then Testo += "</precompilata>"
        File.WriteAllText(TextBox44.Text & If(XML, "\FileXML_", "\FileXLS_") & Date.Now.ToString("yyyyMMddHHmmss") & If(XML, ".xml", ".xls"), Testo)
        ProgressBar3.Value = 0
        MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox58_Click(sender As Object, e As EventArgs) Handles PictureBox58.Click
        MsgBox("File XLS: una riga per documento (" & IntestazioneXLS(RadioButton43.Checked).Replace(vbTab, ", ").Replace(vbCrLf, "") & ")." & vbCrLf &
               "Si importa da Invio da Registratore di Cassa, come '" & If(RadioButton43.Checked, "Scontrini XLS", "Fatture XLS") & "'.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox59_Click(sender As Object, e As EventArgs) Handles PictureBox59.Click
        MsgBox("File XML: i dati del proprietario e un documentoSpesa per documento (tipo spesa AD)." & vbCrLf &
               "Si importa da Invio da Registratore di Cassa, come 'XML Multiplo'.", MsgBoxStyle.Information)
    End Sub
#End Region

End Class
