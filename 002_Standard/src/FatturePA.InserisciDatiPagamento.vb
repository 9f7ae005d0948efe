' Handles data entry on the electronic-invoice form. Main-invoice data, payment data and
' attachments are typed into controls, checked against grids keyed by the invoice number in
' TextBox41, and appended as rows to DataGridView15, DataGridView21 and DataGridView22, with a
' reset of the inputs after each insert. Attachments are Base64-encoded through a temporary file
' in the startup folder before their text is stored in the grid. The document section saves the
' XML text from TextBox172 into a chosen folder, flags the record as generated in
' FattureElettroniche, and lists stored documents from DocFtPA. The database methods share
' objConnection; most open it when closed and close it when done, but DocumentoFirmato uses it in
' whatever state it finds it.
Imports IMAPI_CDBurner
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

#Region "Funzioni Inserimento Dati FATTURA PRINCIPALE Fattura"

    ''' <summary>
    ''' Returns False as soon as any row of DataGridView15 already carries the current invoice
    ''' number in column 1, otherwise True, so an empty grid always allows insertion; the result is
    ''' an untyped Object holding a Boolean.
    ''' </summary>
    Public Function FattibilitaInserisciDatiFatturaPrincipale()

        For I = 0 To DataGridView15.RowCount - 1
            If DataGridView15.Item(1, I).Value = TextBox41.Text Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Appends one row holding the invoice number and the two main-invoice fields, then moves the
    ''' user to the follow-up tabs and confirms.
    ''' </summary>
    Private Sub InserisciDatiFatturaPrincipale()

        DataGridView15.Rows.Add(1)

        ' Column 0 gets the new row's zero-based position at insertion time: on an empty grid,
        ' RowCount becomes 1 after Add, so the ID is 0.
        DataGridView15.Item(0, DataGridView15.RowCount - 1).Value = DataGridView15.RowCount - 1
        DataGridView15.Item(1, DataGridView15.RowCount - 1).Value = TextBox41.Text
        DataGridView15.Item(2, DataGridView15.RowCount - 1).Value = TextBox153.Text
        DataGridView15.Item(3, DataGridView15.RowCount - 1).Value = TextBox154.Text

        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage23
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Leaves TextBox153 holding the "AAAA-MM-GG" placeholder that the date fields use as their
    ''' empty state.
    ''' </summary>
    Private Sub ResetDatiFatturaPrincipale()

        TextBox153.Text = ""
        TextBox153.Text = "AAAA-MM-GG"

    End Sub


    ''' <summary>
    ''' Panels 57 and 58 are editable only while the checkbox is ticked.
    ''' </summary>
    Private Sub CheckBox27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox27.CheckedChanged

        If CheckBox27.Checked = True Then
            Panel57.Enabled = True
            Panel58.Enabled = True
        Else
            Panel57.Enabled = False
            Panel58.Enabled = False
        End If

    End Sub

#End Region


#Region "Funzioni Inserimento Dati PAGAMENTO Fattura"

    ''' <summary>
    ''' Entry point for payment data: it requires an amount, ComboBox30 and ComboBox31, then either
    ''' inserts directly or, when the invoice already has payment rows, asks before replacing them.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click

        ' The amount check compares text, so only the exact reset string "0.00" counts as no
        ' amount; VB's And evaluates all three conditions.
        If TextBox190.Text <> "0.00" And ComboBox30.Text <> "" And ComboBox31.Text <> "" Then

            If FattibilitaInserisciDatiPagamento() = True Then
                InserisciDatiPagamento()
                ResetDatiPagamento()
            Else

                ' Overwrite path: the two five-character fields are validated, every existing row
                ' for this invoice is removed, and the new row is added.
                If MsgBox("I Dati della Fattura Principale della fattura " & TextBox41.Text & " risultano già inseriti." & vbNewLine & "Sovrascrivere i dati?", vbYesNo) = vbYes Then

                    'controllo dati inseriti
                    If VerificaDatiPagamento() = False Then
                        MsgBox("Attenzione! I dati non sono corretti, controllare e riprovare.", MsgBoxStyle.Exclamation)
                    Else
                        'cancella articolo precedentemente inserito
                        For I = DataGridView21.RowCount - 1 To 0 Step -1
                            ' The loop runs from the last row down so that RemoveAt does not shift
                            ' rows that have not been visited yet; for example, with matches at
                            ' rows 1 and 2, row 2 goes first and row 1 stays at index 1.
                            If DataGridView21.Item(1, I).Value = TextBox41.Text Then
                                DataGridView21.Rows.RemoveAt(I)
                            End If
                        Next

                        'vai avanti
                        InserisciDatiPagamento()
                        ResetDatiPagamento()
                    End If
                End If

            End If

        Else
            MsgBox("Dati insufficienti per l'inserimento. (Condizioni;Modalità;Importo)", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Accepts the payment data only when both TextBox197 and TextBox198 hold exactly 5 characters;
    ''' an empty box has length 0 and fails.
    ''' </summary>
    Public Function VerificaDatiPagamento() As Boolean

        If TextBox197.TextLength <> 5 Then
            Return False
        End If

        If TextBox198.TextLength <> 5 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Same duplicate test as the main-invoice check, applied to DataGridView21: False if any row's
    ''' column 1 equals TextBox41.
    ''' </summary>
    Public Function FattibilitaInserisciDatiPagamento()

        For I = 0 To DataGridView21.RowCount - 1
            If DataGridView21.Item(1, I).Value = TextBox41.Text Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Restores each payment input to its empty state: blank text, "AAAA-MM-GG" for the date boxes,
    ''' "0.00" for the amount boxes and 0 for the counter. Button21 relies on the amount box reading
    ''' "0.00" again to detect an empty entry.
    ''' </summary>
    Private Sub ResetDatiPagamento()

        ComboBox30.Text = ""
        TextBox184.Text = ""
        ComboBox31.Text = ""
        TextBox125.Text = ""
        TextBox186.Text = "AAAA-MM-GG"
        NumericUpDown2.Value = 0
        TextBox189.Text = "AAAA-MM-GG"
        TextBox190.Text = "0.00"
        TextBox188.Text = ""
        TextBox191.Text = ""
        TextBox192.Text = ""
        TextBox193.Text = ""
        TextBox194.Text = ""
        TextBox195.Text = ""
        TextBox196.Text = ""
        TextBox197.Text = ""
        TextBox198.Text = ""
        TextBox199.Text = ""
        TextBox200.Text = "0.00"
        TextBox201.Text = "AAAA-MM-GG"
        TextBox202.Text = "0.00"
        TextBox203.Text = "AAAA-MM-GG"
        TextBox204.Text = ""

    End Sub

    ''' <summary>
    ''' Copies every payment input into a new DataGridView21 row, with columns 2 to 23 in a fixed
    ''' order that later readers of the grid must match.
    ''' </summary>
    Private Sub InserisciDatiPagamento()

        DataGridView21.Rows.Add(1)

        ' Column 0 is the row position at insertion time and column 1 is the invoice number used
        ' by the duplicate and overwrite checks.
        DataGridView21.Item(0, DataGridView21.RowCount - 1).Value = DataGridView21.RowCount - 1
        DataGridView21.Item(1, DataGridView21.RowCount - 1).Value = TextBox41.Text
        DataGridView21.Item(2, DataGridView21.RowCount - 1).Value = ComboBox30.Text
        DataGridView21.Item(3, DataGridView21.RowCount - 1).Value = TextBox184.Text
        DataGridView21.Item(4, DataGridView21.RowCount - 1).Value = TextBox125.Text
        DataGridView21.Item(5, DataGridView21.RowCount - 1).Value = TextBox186.Text
        ' Column 6 stores the NumericUpDown's Decimal value rather than text.
        DataGridView21.Item(6, DataGridView21.RowCount - 1).Value = NumericUpDown2.Value
        DataGridView21.Item(7, DataGridView21.RowCount - 1).Value = TextBox189.Text
        DataGridView21.Item(8, DataGridView21.RowCount - 1).Value = TextBox190.Text
        DataGridView21.Item(9, DataGridView21.RowCount - 1).Value = TextBox188.Text
        DataGridView21.Item(10, DataGridView21.RowCount - 1).Value = TextBox191.Text
        DataGridView21.Item(11, DataGridView21.RowCount - 1).Value = TextBox192.Text
        DataGridView21.Item(12, DataGridView21.RowCount - 1).Value = TextBox193.Text
        DataGridView21.Item(13, DataGridView21.RowCount - 1).Value = TextBox194.Text
        DataGridView21.Item(14, DataGridView21.RowCount - 1).Value = TextBox195.Text
        DataGridView21.Item(15, DataGridView21.RowCount - 1).Value = TextBox196.Text
        DataGridView21.Item(16, DataGridView21.RowCount - 1).Value = TextBox197.Text
        DataGridView21.Item(17, DataGridView21.RowCount - 1).Value = TextBox198.Text
        DataGridView21.Item(18, DataGridView21.RowCount - 1).Value = TextBox199.Text
        DataGridView21.Item(19, DataGridView21.RowCount - 1).Value = TextBox200.Text
        DataGridView21.Item(20, DataGridView21.RowCount - 1).Value = TextBox201.Text
        DataGridView21.Item(21, DataGridView21.RowCount - 1).Value = TextBox202.Text
        DataGridView21.Item(22, DataGridView21.RowCount - 1).Value = TextBox203.Text
        DataGridView21.Item(23, DataGridView21.RowCount - 1).Value = TextBox204.Text

        TabControl9.SelectedTab = TabPage47

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Copies the first two characters of the selected text into both TextBox168 and TextBox178;
    ''' "AB-xyz" gives "AB".
    ''' </summary>
    Private Sub ComboBox63_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox63.SelectedIndexChanged

        Try
            TextBox168.Text = ComboBox63.Text.Substring(0, 2)
            TextBox178.Text = ComboBox63.Text.Substring(0, 2)
        Catch ex As Exception
            ' Text shorter than two characters makes Substring throw, and both boxes are cleared
            ' instead.
            TextBox168.Text = ""
            TextBox178.Text = ""
        End Try


    End Sub

    ''' <summary>
    ''' Same two-character extraction as ComboBox63, into TextBox85 alone, cleared when the text is
    ''' too short.
    ''' </summary>
    Private Sub ComboBox62_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox62.SelectedIndexChanged

        Try
            TextBox85.Text = ComboBox62.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox85.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' Writes the picked date into TextBox186 as year-month-day, with a "0" prefix for single-digit
    ''' parts.
    ''' </summary>
    Private Sub DateTimePicker17_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker17.ValueChanged

        Dim SubMese As String = ""
        Dim SubGiorno As String = ""

        ' Month 3 gets the prefix and prints as "03", while month 11 prints as "11"; the day is
        ' handled the same way.
        If DateTimePicker17.Value.Month < 10 Then
            SubMese = "0"
        End If

        If DateTimePicker17.Value.Day < 10 Then
            SubGiorno = "0"
        End If

        TextBox186.Text = DateTimePicker17.Value.Year & "-" & SubMese & DateTimePicker17.Value.Month & "-" & SubGiorno & DateTimePicker17.Value.Day

    End Sub

    ''' <summary>
    ''' Same year-month-day formatting, written into TextBox189.
    ''' </summary>
    Private Sub DateTimePicker18_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker18.ValueChanged

        Dim SubMese As String = ""
        Dim SubGiorno As String = ""

        If DateTimePicker18.Value.Month < 10 Then
            SubMese = "0"
        End If

        If DateTimePicker18.Value.Day < 10 Then
            SubGiorno = "0"
        End If

        TextBox189.Text = DateTimePicker18.Value.Year & "-" & SubMese & DateTimePicker18.Value.Month & "-" & SubGiorno & DateTimePicker18.Value.Day

    End Sub

    ''' <summary>
    ''' Same year-month-day formatting, written into TextBox201.
    ''' </summary>
    Private Sub DateTimePicker19_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker19.ValueChanged

        Dim SubMese As String = ""
        Dim SubGiorno As String = ""

        If DateTimePicker19.Value.Month < 10 Then
            SubMese = "0"
        End If

        If DateTimePicker19.Value.Day < 10 Then
            SubGiorno = "0"
        End If

        TextBox201.Text = DateTimePicker19.Value.Year & "-" & SubMese & DateTimePicker19.Value.Month & "-" & SubGiorno & DateTimePicker19.Value.Day

    End Sub

    ''' <summary>
    ''' Same year-month-day formatting, written into TextBox203.
    ''' </summary>
    Private Sub DateTimePicker20_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker20.ValueChanged

        Dim SubMese As String = ""
        Dim SubGiorno As String = ""

        If DateTimePicker20.Value.Month < 10 Then
            SubMese = "0"
        End If

        If DateTimePicker20.Value.Day < 10 Then
            SubGiorno = "0"
        End If

        TextBox203.Text = DateTimePicker20.Value.Year & "-" & SubMese & DateTimePicker20.Value.Month & "-" & SubGiorno & DateTimePicker20.Value.Day

    End Sub


#End Region


#Region "Funzioni Inserimento ALLEGATI Fattura"

    ''' <summary>
    ''' Lets the user pick a single file, then fills the path, the bare name and both extension
    ''' combos from it.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click

        OpenFileDialog1.Filter = "File Tutti (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.ShowDialog()

        ' A cancelled dialog leaves FileName empty or unchanged from the previous pick, and the
        ' File.Exists test decides whether the fields are filled.
        If File.Exists(OpenFileDialog1.FileName) = True Then

            TextBox207.Text = OpenFileDialog1.FileName
            TextBox205.Text = OpenFileDialog1.SafeFileName
            ' The text after the last dot is taken: for "report.pdf" the dot is at 6, so
            ' Substring(7, 3) gives "pdf". With no dot, LastIndexOf returns -1, and the whole name
            ' is used.
            ComboBox32.SelectedItem = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1, OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1))
            ComboBox33.SelectedItem = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1, OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1))

        End If

    End Sub

    ''' <summary>
    ''' Panel60 is editable only while CheckBox28 is ticked.
    ''' </summary>
    Private Sub CheckBox28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox28.CheckedChanged

        If CheckBox28.Checked = True Then
            Panel60.Enabled = True
        Else
            Panel60.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The typed character's code goes through Maius, and the character built from the returned
    ''' code replaces the keystroke before the combo receives it.
    ''' </summary>
    Private Sub ComboBox33_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox33.KeyPress

        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()

    End Sub

    Private Sub ComboBox33_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox33.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Adds the attachment only when the path in TextBox207 points to an existing file.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click

        If File.Exists(TextBox207.Text) = True Then
            AggiungiAllegato()
            ResetAllegato()
        Else
            MsgBox("Nessun file selezionato o file selezionato inesistente!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Reads srcFile as Base64 text, decodes it, and writes the raw bytes to destFile, replacing
    ''' any existing file; this is the inverse of EncodeFile.
    ''' </summary>
    Public Sub DecodeFile(ByVal srcFile As String, ByVal destFile As String)
        Dim readInFile As StreamReader = New StreamReader(srcFile)
        Dim base64EncodedString As String = readInFile.ReadToEnd()
        readInFile.Close()
        ' Text that is not valid Base64 makes FromBase64String throw FormatException before
        ' destFile is touched.
        Dim base64DecodedBytes As [Byte]() = Convert.FromBase64String(base64EncodedString)

        If File.Exists(destFile) Then [File].Delete(destFile)

        Dim writeOutFile As FileStream = New FileStream(destFile, FileMode.Create)
        writeOutFile.Write(base64DecodedBytes, 0, base64DecodedBytes.Length)
        writeOutFile.Close()

    End Sub

    ''' <summary>
    ''' Reads all of srcFile into memory and writes its Base64 text to destfile, overwriting it;
    ''' every 3 input bytes become 4 characters, so a 10-byte file gives 16 characters.
    ''' </summary>
    Public Sub EncodeFile(ByVal srcFile As String, ByVal destfile As String)

        Dim readInFile As FileStream = New FileStream(srcFile, FileMode.Open, FileAccess.Read)
        ' The array upper bound is Length - 1, so an empty file gives a zero-length array and an
        ' empty Base64 string, and CInt limits a single read to files under 2 GB.
        Dim binaryData(readInFile.Length - 1) As Byte
        Dim bytesRead As Long = readInFile.Read(binaryData, 0, CInt(readInFile.Length))
        readInFile.Close()
        Dim base64String As String = Convert.ToBase64String(binaryData)

        Dim writeOutFile As StreamWriter = New StreamWriter(destfile, False)
        writeOutFile.Write(base64String)
        writeOutFile.Close()

    End Sub

    ''' <summary>
    ''' Adds an attachment row: the chosen file is encoded into a temporary text file in the startup
    ''' folder, read back, and stored as Base64 text in column 2, next to the name, the two combo
    ''' values and the description.
    ''' </summary>
    Private Sub AggiungiAllegato()

        Dim Codificato As String = ""
        DataGridView22.Rows.Add(1)
        ' Column 0 is the row position at insertion time and column 1 ties the attachment to the
        ' invoice number.
        DataGridView22.Item(0, DataGridView22.RowCount - 1).Value = DataGridView22.RowCount - 1
        DataGridView22.Item(1, DataGridView22.RowCount - 1).Value = TextBox41.Text

        'codifico il file
        If File.Exists(Application.StartupPath & "\FileAttchmentTemp.txt") Then File.Delete(Application.StartupPath & "\FileAttchmentTemp.txt")
        ' Any leftover temp file is deleted first, and the same fixed path is reused for every
        ' attachment.
        EncodeFile(TextBox207.Text, Application.StartupPath & "\FileAttchmentTemp.txt")
        Dim sourcepath As String = Application.StartupPath & "\FileAttchmentTemp.txt"
        Dim pathRead As New StreamReader(sourcepath)
        Codificato = pathRead.ReadToEnd()
        pathRead.Close()

        DataGridView22.Item(2, DataGridView22.RowCount - 1).Value = Codificato
        DataGridView22.Item(3, DataGridView22.RowCount - 1).Value = TextBox205.Text
        DataGridView22.Item(4, DataGridView22.RowCount - 1).Value = ComboBox32.Text
        DataGridView22.Item(5, DataGridView22.RowCount - 1).Value = ComboBox33.Text
        DataGridView22.Item(6, DataGridView22.RowCount - 1).Value = TextBox206.Text

        TabControl9.SelectedTab = TabPage48

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Clears the attachment inputs, which also makes Button22 refuse a second add until a new file
    ''' is chosen.
    ''' </summary>
    Private Sub ResetAllegato()

        TextBox207.Text = ""
        TextBox205.Text = ""
        ComboBox32.Text = ""
        ComboBox33.Text = ""
        TextBox206.Text = ""

    End Sub

    ''' <summary>
    ''' A right click on a data row asks for confirmation and deletes that payment row; RowIndex is
    ''' -1 on the header, so the header is ignored.
    ''' </summary>
    Private Sub DataGridView21_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView21.CellMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine & "Eliminare Dati Pagamento ID_Riga " & DataGridView21.Item(0, e.RowIndex).Value & "?", vbYesNo) = vbYes Then
                DataGridView21.Rows.RemoveAt(e.RowIndex)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same right-click delete for attachment rows in DataGridView22.
    ''' </summary>
    Private Sub DataGridView22_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView22.CellMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine & "Eliminare Allegato ID_Riga " & DataGridView22.Item(0, e.RowIndex).Value & "?", vbYesNo) = vbYes Then
                DataGridView22.Rows.RemoveAt(e.RowIndex)
            End If
        End If

    End Sub

#End Region


#Region "Documenti - Crea Xml - Firma - Salva XML FIRMATO + pdf "

    ''' <summary>
    ''' Saves the generated XML text to a user-chosen folder and flags the document as generated,
    ''' only when Principale.TextBox7 reads "SI".
    ''' </summary>
    Private Sub Button52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button52.Click

        If Principale.TextBox7.Text <> "SI" Then
            'funzione disponibile solo modulo plus
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", vbInformation)
            Exit Sub
        End If

        AggiornaVisulizzazioni2()

        'prepara il salvataggio 

        FolderBrowserDialog1.SelectedPath = Application.StartupPath

        ' The invoice number from TextBox4 becomes the last part of the file name.
        Dim NumeroFattura As String = TextBox4.Text
        If NumeroFattura.Length > 4 Then NumeroFattura = TextBox4.Text

        'salva il file xml generato
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            'verifica che non esiste già
            If File.Exists(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & NumeroFattura & ".xml") = True Then
                If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", vbYesNo) = vbYes Then
                    File.Delete(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & NumeroFattura & ".xml")
                Else
                    MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            ' The path is folder + "\" + upper-cased ComboBox1 + TextBox3 + "_" + number + ".xml",
            ' so "ab", "123" and "7" give "AB123_7.xml". An existing file was deleted or the
            ' method exited above, so AppendAllText creates a file holding only TextBox172's text.
            File.AppendAllText(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & NumeroFattura & ".xml", TextBox172.Text)

            'imposta come xml generato
            ImpostaFattureComeGenerateXML()

            MsgBox("File " & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & NumeroFattura & ".xml Generato.", MsgBoxStyle.Information)

        Else
            MsgBox("Operazione Annullata. File XML non generato.", MsgBoxStyle.Information)
        End If

    End Sub


    ''' <summary>
    ''' Sets GENERATA='SI' on the FattureElettroniche row whose DOC matches TextBox9, opening
    ''' objConnection if needed and closing it afterwards.
    ''' </summary>
    Private Sub ImpostaFattureComeGenerateXML()

        Dim strSQL As String
        Dim docView As Integer

        ' CInt throws if TextBox9 is empty or not numeric, before the connection is touched.
        docView = CInt(TextBox9.Text)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()

        End If

        ' DOC is concatenated as an Integer, so only digits can reach the SQL text.
        strSQL = "UPDATE FattureElettroniche SET GENERATA='SI' WHERE DOC=" & docView

        Dim sqlCmd As New OleDbCommand(strSQL, objConnection)
        Dim tableAdapter As OleDbDataAdapter = CType(sqlCmd.ExecuteScalar(), OleDbDataAdapter)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' The spinner is in seconds and Timer1 takes milliseconds: 2.5 becomes 2500 after Int
    ''' truncation.
    ''' </summary>
    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged

        Try
            Timer1.Interval = Int(NumericUpDown4.Value * 1000)
        Catch ex As Exception
            ' Interval rejects 0 with an exception, so a zero setting falls back to 10 seconds.
            Timer1.Interval = 10000
        End Try

    End Sub

#End Region


#Region "Crea XML per documento Fattura"

    ''' <summary>
    ''' Any edit to the number or year box re-evaluates whether the document panels are shown.
    ''' </summary>
    Private Sub TextBox57_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox57.TextChanged

        ControllodocumentoAttivo()

    End Sub

    Private Sub TextBox147_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox147.TextChanged

        ControllodocumentoAttivo()

    End Sub

    ''' <summary>
    ''' The document tabs and panels are visible only while both the number (TextBox57) and the year
    ''' (TextBox147) are non-empty; these are the same values DocumentoFirmato parses.
    ''' </summary>
    Private Sub ControllodocumentoAttivo()

        ' The panels are shown only when both fields have text, and hidden again as soon as either
        ' is cleared.
        If TextBox57.Text <> "" And TextBox147.Text <> "" Then
            TabControl8.Visible = True
            Panel23.Visible = True
            Panel40.Visible = True
        Else
            TabControl8.Visible = False
            Panel23.Visible = False
            Panel40.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Saves the current document through SAVEDOCUMENTO after refreshing the views, then reloads
    ''' the document list, only when Principale.TextBox7 reads "SI".
    ''' </summary>
    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button51.Click

        If Principale.TextBox7.Text <> "SI" Then
            'funzione disponibile solo modulo plus
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", vbInformation)
            Exit Sub
        End If

        AggiornaVisulizzazioni2()

        'prepara il salvataggio 
        SAVEDOCUMENTO()

        ' Rebuilds DataGridView20 so that the list includes the document just saved.
        RiempiGrigliaDocumenti()

    End Sub


    ''' <summary>
    ''' Looks up the DocFtPA ID for the number and year in TextBox57/TextBox147, then reads
    ''' FattureElettroniche.Firmata for that DOC and returns True only when it is "SI". It expects
    ''' objConnection to be open already and returns a boxed Boolean.
    ''' </summary>
    Public Function DocumentoFirmato()

        Dim DOCtrovato As Integer
        Dim QueryStringTrova As String
        Dim CmdTrova As OleDbCommand
        Dim DBReaderTrova As OleDbDataReader

        ' OleDb binds "?" parameters by position, so the number must be added before the year.
        QueryStringTrova = "SELECT ID FROM DocFtPA WHERE Numero=? AND Anno=?"

        CmdTrova = New OleDbCommand(QueryStringTrova, objConnection)
        CmdTrova.Parameters.AddWithValue("?", CDbl(TextBox57.Text))
        CmdTrova.Parameters.AddWithValue("?", CDbl(TextBox147.Text))
        DBReaderTrova = CmdTrova.ExecuteReader()

        ' If no DocFtPA row matches, Read returns False and reading column 0 throws; the Finally
        ' only closes the reader, so that exception reaches the caller.
        DBReaderTrova.Read()
        Try
            DOCtrovato = DBReaderTrova(0)
        Finally
            DBReaderTrova.Close()
        End Try

        Try

            ' Errors from here on, such as no FattureElettroniche row or a null Firmata, are
            ' caught below and reported as not signed.
            QueryStringTrova = "SELECT Firmata FROM FattureElettroniche WHERE DOC=" & DOCtrovato

            CmdTrova = New OleDbCommand(QueryStringTrova, objConnection)
            DBReaderTrova = CmdTrova.ExecuteReader()

            DBReaderTrova.Read()
            Dim esito As String = DBReaderTrova(0)
            DBReaderTrova.Close()

            ' The comparison is exact and case-sensitive, so only "SI" counts as signed.
            If esito = "SI" Then
                'fattura firmata
                Return True
            Else
                Return False
                'fattura non firmata
            End If

        Catch ex As Exception
            ' The reader is closed only if the failure left it open, so the connection can serve
            ' the next command.
            If DBReaderTrova IsNot Nothing AndAlso Not DBReaderTrova.IsClosed Then DBReaderTrova.Close()
            Return False
            'fattura non firmata
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Elenca i documenti salvati (DocFtPA) in DataGridView20: ID, Numero, Anno.
    ''' </summary>
    Private Sub RiempiGrigliaDocumenti()
        ' Clearing first keeps grid index i aligned with the i-th record read below.
        DataGridView20.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The count fixes how many rows are read; the ordered query then fills exactly that many
        ' rows, newest year and number first.
        Dim cmd As New OleDb.OleDbCommand("SELECT count(*) FROM DocFtPA", objConnection)
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader()
        rd.Read()
        Dim Conta As Integer = rd.Item(0)
        rd.Close()
        If Conta > 0 Then
            cmd = New OleDb.OleDbCommand("SELECT ID,Numero,Anno FROM DocFtPA ORDER BY Anno DESC, Numero DESC", objConnection)
            rd = cmd.ExecuteReader()
            ' Each Read advances to the next record, and Rows.Add(1) appends the row that index i
            ' then addresses.
            For i As Integer = 0 To Conta - 1
                rd.Read()
                DataGridView20.Rows.Add(1)
                DataGridView20.Item(0, i).Value = rd.Item(0)
                DataGridView20.Item(1, i).Value = rd.Item(1)
                DataGridView20.Item(2, i).Value = rd.Item(2)
            Next
            rd.Close()
        End If
        ' The connection is left closed, as it is after ImpostaFattureComeGenerateXML.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
