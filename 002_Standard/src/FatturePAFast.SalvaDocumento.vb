' Handles the invoice editing form's row deletion, amount entry, VAT back-calculation, validation
' and saving, and writes the invoice's XML text to disk. The save button validates the form, then
' either updates a loaded invoice or inserts a new one. It can then export the XML to a chosen
' folder and, only after that export succeeds, to a dated archive folder. Finally it records the
' send number and can reset the form. The flags XMLGenerato and DocumentoSalvato carry results
' between steps, and the save routines share objConnection, opening it when closed.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

#Region "Tabellina fatture"
#End Region

    Friend WithEvents Label190 As System.Windows.Forms.Label
    Friend WithEvents TextBox162 As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox172 As System.Windows.Forms.TextBox
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Set only by SAVEDOCUMENTO after the user confirms and both inserts run; Button51_Click stops
    ''' before recording the send number when it is False.
    ''' </summary>
    Private DocumentoSalvato As Boolean

    ''' <summary>
    ''' A right click on a non-empty grid asks before removing the current row, using column 2 as
    ''' the description, then recalculates totals. The decimals routine and the XML preview run on
    ''' every mouse down, whichever button is pressed.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo err_Form
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                AggiornaTotaliAssoluta()
            End If
            Button10.Visible = False
        End If
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        VisualizzazioneXML()
        Exit Sub
' Errors are shown to the user and appended to Error.log in the startup folder with day, month,
' year, hour and minute, so the handler never rethrows.
err_Form:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
        Else
        End If
    End Sub

    ''' <summary>
    ''' The recipient code is checked by length for the transmission type: PA12 expects 6
    ''' characters, any other type 7. The box turns red otherwise, but the text is never blocked.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If TipoTrasmissione = "PA12" Then
            If TextBox6.Text <> "999999" And TextBox6.Text.Length <> 6 Then
                TextBox6.BackColor = Color.Red
            Else
                TextBox6.BackColor = Color.White
            End If
        Else
            If TextBox6.Text <> "0000000" And TextBox6.Text.Length <> 7 Then
                TextBox6.BackColor = Color.Red
            Else
                TextBox6.BackColor = Color.White
            End If
        End If
        VisualizzazioneXML()
    End Sub
    Private Sub TextBox75_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox75.TextChanged
        VisualizzazioneXML()
    End Sub
    ''' <summary>
    ''' The first character may be a digit, minus (45), backspace (8) or dot (46); later characters
    ''' only a digit, backspace or comma (44), so a dot can only appear first.
    ''' </summary>
    Private Sub TextBox162_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox162.KeyPress
        If TextBox162.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 46 Then e.Handled = True
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Empty or "0" becomes "0,00". Splitting on commas and taking the upper bound counts the
    ''' commas: "12,50" gives 1 and is kept, while "1,2,3" gives 2 and is reset with a message.
    ''' </summary>
    Private Sub TextBox162_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox162.Leave
        If TextBox162.Text = "" Or TextBox162.Text = "0" Then TextBox162.Text = "0,00"
        Dim NumeroCifre() As String
        Dim CifreBox As Int32
        NumeroCifre = Split(TextBox162.Text, ",")
        CifreBox = UBound(NumeroCifre)
        If CifreBox > 1 Then TextBox162.Text = "0,00" : MsgBox("Cifra NON corretta")
    End Sub
    ''' <summary>
    ''' Clearing the placeholder on click lets the user type a value without deleting "0,00" first.
    ''' </summary>
    Private Sub TextBox162_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox162.MouseClick
        If TextBox162.Text = "0,00" Then
            TextBox162.Text = ""
        End If
    End Sub
    Private Sub TextBox162_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox162.TextChanged
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox162: minus, dot, digit or backspace at the start, then digits,
    ''' backspace and comma.
    ''' </summary>
    Private Sub TextBox157_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox157.KeyPress
        If TextBox157.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 46 Then e.Handled = True
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same comma-count check as TextBox162_Leave: more than one comma resets the box to "0,00".
    ''' </summary>
    Private Sub TextBox157_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox157.Leave
        If TextBox157.Text = "" Or TextBox157.Text = "0" Then TextBox157.Text = "0,00"
        Dim NumeroCifre() As String
        Dim CifreBox As Int32
        NumeroCifre = Split(TextBox157.Text, ",")
        CifreBox = UBound(NumeroCifre)
        If CifreBox > 1 Then TextBox157.Text = "0,00" : MsgBox("Cifra NON corretta")
    End Sub
    Private Sub TextBox157_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox157.MouseClick
        If TextBox157.Text = "0,00" Then
            TextBox157.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Each edit copies TextBox5's text into TextBox162 with dots turned into commas and then
    ''' reruns the VAT back-calculation. Any exception, such as a failed number conversion, is
    ''' discarded silently.
    ''' </summary>
    Private Sub TextBox157_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox157.TextChanged
        Try
            TextBox162.Text = TextBox5.Text.Replace(".", ",")
            ScopropoIVA()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ScopropoIVA()
    End Sub
    ''' <summary>
    ''' Runs only while CheckBox1 is ticked and treats TextBox162 as a VAT-inclusive price,
    ''' replacing it with the net amount. With 122 and a 22 rate, 122 / (1 + 22/100) gives 100. If
    ''' ComboBox4 matches none of the four rates on Principale, Aliquota stays 0 and the value is
    ''' only rounded.
    ''' </summary>
    Private Sub ScopropoIVA()
        If CheckBox1.Checked = False Then Exit Sub
        'Calcola IVA
        Dim PrezzoIVA As Double = TextBox162.Text
        Dim Aliquota As Integer
        Select Case ComboBox4.Text
            Case Principale.IVA1.Text
                Aliquota = Principale.IVA1.Text
            Case Principale.IVA2.Text
                Aliquota = Principale.IVA2.Text
            Case Principale.IVA3.Text
                Aliquota = Principale.IVA3.Text
            Case Principale.IVA4.Text
                Aliquota = Principale.IVA4.Text
        End Select
        Dim ImponibileBox As Double = PrezzoIVA / (1 + (Aliquota / 100))
        Dim ArrotondoImporto As Double = Math.Round(ImponibileBox, 2, MidpointRounding.AwayFromZero)
        ' The box receives the net amount rounded to three decimals with halves away from zero.
        TextBox162.Text = Math.Round(ImponibileBox, 3, MidpointRounding.AwayFromZero)
    End Sub
    ''' <summary>
    ''' The extra label and combo appear only when the text is exactly "0.00" with a dot; "0,00"
    ''' hides them.
    ''' </summary>
    Private Sub TextBox166_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox166.TextChanged
        If TextBox166.Text = "0.00" Then
            Label190.Visible = True
            ComboBox63.Visible = True
        Else
            Label190.Visible = False
            ComboBox63.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' SalvafilePerDir needs the XML text and a successful export, so it runs only when GenraXML
    ''' set XMLGenerato.
    ''' </summary>
    Private Sub Button52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button52.Click
        GenraXML()
        If XMLGenerato Then SalvafilePerDir()
    End Sub
    ''' <summary>
    ''' XMLGenerato is cleared first so callers see True only after the file is written. The preview
    ''' is refreshed before the completeness check reads TextBox172.
    ''' </summary>
    Private Sub GenraXML()
        XMLGenerato = False
        VisualizzazioneXML()
        ' Adjacent tags such as "<Nome></Nome>" are treated as an empty element, so the user is
        ' warned that the document is incomplete.
        If TextBox172.Text.Contains("><") Then
            If MsgBox("Il documento è incompleto." & vbCrLf & "Esportare comunque il file XML?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        FolderBrowserDialog1.SelectedPath = Application.StartupPath
        Dim ProgressivofileXML As String = TextBox4.Text
        If ProgressivofileXML.Length > 4 Then
            ProgressivofileXML = TextBox4.Text

        End If
        ' The file name is ComboBox1 in upper case, then TextBox3, an underscore, the send number
        ' and ".xml".
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Verifica se file esiste
            If File.Exists(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml") Then
                If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Deleting before AppendAllText makes the append write a fresh file rather
                    ' than add to the old one.
                    File.Delete(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml")
                Else
                    MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
            File.AppendAllText(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml", TextBox172.Text)
            XMLGenerato = True
            MsgBox("File " & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml Generato.", MsgBoxStyle.Information)
        Else
            MsgBox("Operazione Annullata. File XML non generato.", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure with a message. The header must exist, the
    ''' grid needs rows, and the recipient identifier must be 11 or 16 characters (VAT number or
    ''' fiscal code length). The send number cannot be empty or "NNNNN", and the name and both
    ''' addresses must be filled. The recipient code must be 6 characters for the PA option or 7 for
    ''' the private option.
    ''' </summary>
    Private Function verificaDATI() As Boolean
        If IntestatarioDaInserire = 1 Then
            MsgBox("E' necessario inserire i dati dell'intestazione.", MsgBoxStyle.Information)
            TabControl1.SelectedTab = TabPage3
            Return False
        End If
        If DataGridView1.RowCount = 0 Then MsgBox("La Fattura deve contenere delle righe!", MsgBoxStyle.Exclamation) : Return False

        If TextBox56.Text = "" Or (TextBox56.TextLength <> 11 And TextBox56.TextLength <> 16) Then MsgBox("E' necessario inserire la Partita iva o il Codice Fiscale del Destinatario!", MsgBoxStyle.Exclamation) : Return False

        If TextBox4.Text = "NNNNN" Or TextBox4.Text = "" Then MsgBox("Controllare il numero di Invio!", MsgBoxStyle.Exclamation) : Return False

        If TextBox54.Text = "" Then MsgBox("E' necessario inserire la Denominazione del Destinatario!", MsgBoxStyle.Exclamation) : Return False

        If TextBox23.Text = "" Or TextBox25.Text = "" Or TextBox26.Text = "" Or TextBox27.Text = "" Then MsgBox("Dati dell'indirizzo Sede del Cedente Prestatore incompleti!", MsgBoxStyle.Exclamation) : Return False

        If TextBox59.Text = "" Or TextBox60.Text = "" Or TextBox61.Text = "" Or TextBox63.Text = "" Then MsgBox("I dati della sede del Destinatario sono incompleti!", MsgBoxStyle.Exclamation) : Return False

        If RadioButton1.Checked = True And TextBox6.TextLength <> 6 Then MsgBox("Il Codice Destinatario Non è adatto alla PA!", MsgBoxStyle.Exclamation) : Return False

        If RadioButton2.Checked = True And TextBox6.TextLength <> 7 Then MsgBox("Il Codice Destinatario Non è adatto alla PR!", MsgBoxStyle.Exclamation) : Return False

        Return True

    End Function
    ''' <summary>
    ''' The preview is refreshed before validation so the XML matches the checked data. A loaded
    ''' invoice (FatturaCaricata = 1) is updated, and any other invoice is inserted. The XML export
    ''' is offered only after the database step.
    ''' </summary>
    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button51.Click
        VisualizzazioneXML()
        If verificaDATI() = False Then Exit Sub
        If FatturaCaricata = 1 Then
            MODIFICADOCUMENTO()
            RiempiElencoFatture()
            MsgBox("Documento Modificato.", MsgBoxStyle.Information)
            If MsgBox("Generare il file XML?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                GenraXML()
                If XMLGenerato Then SalvafilePerDir()

            End If
        Else
            SAVEDOCUMENTO()
            ' When the insert was skipped, because the number and year already exist or the user
            ' said no, the send number is not recorded and the form is kept.
            If Not DocumentoSalvato Then Exit Sub
            RiempiElencoFatture()
            MsgBox("Documento Salvato.", MsgBoxStyle.Information)
            If MsgBox("Generare il file XML?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                GenraXML()
                If XMLGenerato Then SalvafilePerDir()

            End If
        End If
        ' Reached after an update or a successful insert, whether or not XML was exported, so the
        ' send number is stored every time.
        SalvaProgressivo()
        RiempiElencoFatture()
        If MsgBox("Passare ad un nuovo documento?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ResettaDocumento()
        End If
    End Sub
    ''' <summary>
    ''' Archives the XML under the startup folder in FattureElettroniche\year\month, creating each
    ''' level as needed.
    ''' </summary>
    Private Sub SalvafilePerDir()
        If Directory.Exists(Application.StartupPath & "\FattureElettroniche") Then
        Else
            Directory.CreateDirectory(Application.StartupPath & "\FattureElettroniche")
        End If
        ' TextBox74 must hold at least 7 characters with the year in the first four and the month
        ' in positions 5–6, as in a yyyy-MM-dd layout. Shorter text throws.
        Dim Anno As String = TextBox74.Text.Substring(0, 4)
        If Directory.Exists(Application.StartupPath & "\FattureElettroniche\" & Anno) Then
        Else
            Directory.CreateDirectory(Application.StartupPath & "\FattureElettroniche\" & Anno)
        End If

        Dim Meseare As String = TextBox74.Text.Substring(5, 2)
        If Directory.Exists(Application.StartupPath & "\FattureElettroniche\" & Anno & "\" & Meseare) Then
        Else
            Directory.CreateDirectory(Application.StartupPath & "\FattureElettroniche\" & Anno & "\" & Meseare)
        End If

        Dim ProgressivofileXML As String = TextBox4.Text
        If ProgressivofileXML.Length > 4 Then
            ProgressivofileXML = TextBox4.Text

        End If
        'Verifica se file esiste
        If File.Exists(Application.StartupPath & "\FattureElettroniche\" & Anno & "\" & Meseare & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml") Then
            ' If the user declines, the existing archive file is left untouched and nothing is
            ' written.
            If MsgBox("Il file " & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml è già presente nell'archivio locale." & vbCrLf & "SOVRASCRIVERLO??", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                File.Delete(Application.StartupPath & "\FattureElettroniche\" & Anno & "\" & Meseare & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml")
                File.AppendAllText(Application.StartupPath & "\FattureElettroniche\" & Anno & "\" & Meseare & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml", TextBox172.Text)

            End If


        Else
            File.AppendAllText(Application.StartupPath & "\FattureElettroniche\" & Anno & "\" & Meseare & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & ProgressivofileXML & ".xml", TextBox172.Text)
        End If


    End Sub
    ''' <summary>
    ''' Inserts the send number into TabProgressivoOK with single quotes doubled for the SQL
    ''' literal. The shared connection is left open afterwards.
    ''' </summary>
    Private Sub SalvaProgressivo()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCmdSelect As OleDbCommand
        Dim objDataAdapt As OleDbDataAdapter
        Dim strsql As Object
        strsql = "INSERT INTO TabProgressivoOK (Progressivo) VALUES ('" & TextBox4.Text.Replace("'", "''") & "')"
        objCmdSelect = New OleDbCommand(strsql, objConnection)
        objDataAdapt = objCmdSelect.ExecuteScalar
    End Sub
    ''' <summary>
    ''' Returns the form to a blank new invoice. The VAT summary grid gets four rows, one per rate
    ''' from Principale. A zero first rate is labelled "Esente" and the others are shown as a rate
    ''' plus "%". The totals grid gets one row of zeros. Combos, recipient, IBAN, withholding,
    ''' pension, header and customer lists are then reloaded.
    ''' </summary>
    Private Sub ResettaDocumento()
        FatturaCaricata = 0
        TextBox9.Text = 0
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        DataGridView3.Rows.Clear()
        DataGridView2.Rows.Add(4)
        For Rgh As Integer = 0 To 3
            DataGridView2.Rows(Rgh).Cells(0).Value = "0,00"
            Select Case Rgh
                Case 0
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(Rgh).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows(Rgh).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If


                Case 1
                    DataGridView2.Rows(Rgh).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(Rgh).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(Rgh).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select

            DataGridView2.Rows(Rgh).Cells(2).Value = "0,00"
            DataGridView2.Rows(Rgh).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox156.Text = ""

        TextBox158.Text = "n"
        TextBox157.Text = "0,00"
        TextBox5.Text = "0,00"
        CheckBox1.Checked = False
        riempiiva()
        RiempiComboIDPaese()
        RiempiComboboxRegimeFiscale()
        RiempiComboboxNatura()
        ResetDestinatario()
        CaricaIBAN()
        ResetRitenuta()
        ResetPrevidenza()
        CaricaIntestazione()
        riempicomboclienti()
        RadioButton1.Checked = True
        RadioButton2.Checked = True
        Button51.Text = "SALVA DOCUMENTO"
        Button51.BackColor = Color.Yellow

    End Sub
    ''' <summary>
    ''' Counts existing rows with the same Numero and Anno in the table chosen by TipoTrasmissione.
    ''' The OleDb "?" parameters are bound by position, so the order of the parameters must match
    ''' the placeholders. CLng throws if either box is not numeric.
    ''' </summary>
    Private Sub SAVEDOCUMENTO()
        DocumentoSalvato = False

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCmdSelect As OleDbCommand
        Dim objDatareader As OleDbDataReader
        Dim NumRecord As Integer
        Dim objDataAdapt As OleDbDataAdapter
        Dim strsql As Object
        strsql = "SELECT Count(*) FROM DocFtPA" & TipoTrasmissione & " WHERE Numero=? AND Anno=?"
        objCmdSelect = New OleDbCommand(strsql, objConnection)
        objCmdSelect.Parameters.AddWithValue("?", CLng(TextBox57.Text))
        objCmdSelect.Parameters.AddWithValue("?", CLng(TextBox147.Text))
        objDatareader = objCmdSelect.ExecuteReader
        objDatareader.Read()
        NumRecord = objDatareader(0)
        objDatareader.Close()
        ' A duplicate leaves without a message and with DocumentoSalvato still False.
        If NumRecord > 0 Then Exit Sub
        If MsgBox("Salvare il documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' SalvaDOC closes the connection when it finishes, so SalvaFtPR must open it again if
            ' it needs it.
            SalvaDOC()
            SalvaFtPR()
            DocumentoSalvato = True
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Inserts only the number and year header into the transmission-type table, binding parameters
    ''' in the same positional order, and then closes the connection.
    ''' </summary>
    Private Sub SalvaDOC()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCmdSelect As OleDbCommand
        Dim objDataAdapt As OleDbDataAdapter
        Dim strsql As Object
        strsql = "INSERT INTO DocFtPA" & TipoTrasmissione & " (Numero,Anno) VALUES (?,?)"
        objCmdSelect = New OleDbCommand(strsql, objConnection)
        objCmdSelect.Parameters.AddWithValue("?", CLng(TextBox57.Text))
        objCmdSelect.Parameters.AddWithValue("?", CLng(TextBox147.Text))
        objDataAdapt = objCmdSelect.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

End Class
