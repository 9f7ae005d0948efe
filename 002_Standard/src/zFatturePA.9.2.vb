' Collects the data of one electronic invoice into three grids: main invoice data in
' DataGridView15, payment data in DataGridView21 and attachments in DataGridView22. Each row is
' keyed in column 1 by the document number in TextBox41. Payment and attachment entry each follow
' the same order: a button handler checks its inputs, appends a row, then resets the input
' controls. The XML text already in TextBox172 is written to a chosen folder, and the invoice
' record is then flagged in MySQL. Saving a document counts existing rows for its number and year
' to pick the update or the new-document path; objConnection is opened only when closed.
Imports MySql.Data.MySqlClient

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when no row of DataGridView15 has TextBox41's document number in column 1,
    ''' so one main-data row is allowed per document. An empty grid returns True.
    ''' </summary>
    Public Function FattibilitaInserisciDatiFatturaPrincipale()
        For index = 0 To DataGridView15.RowCount - 1
            If DataGridView15.Item(1, index).Value = TextBox41.Text Then
                Return (False)
            End If
        Next
        Return (True)
    End Function

    ''' <summary>
    ''' Appends a row whose columns 0 to 3 are row index, document number, TextBox153 and
    ''' TextBox154, then switches both tab controls to show the grid.
    ''' </summary>
    Private Sub InserisciDatiFatturaPrincipale()
        DataGridView15.Rows.Add(1)
        ' The new row is the last one, so column 0 gets its zero-based position, for example 2
        ' when two rows already exist. Later deletions do not renumber it.
        DataGridView15.Item(0, DataGridView15.RowCount - 1).Value = DataGridView15.RowCount - 1
        DataGridView15.Item(1, DataGridView15.RowCount - 1).Value = TextBox41.Text
        DataGridView15.Item(2, DataGridView15.RowCount - 1).Value = TextBox153.Text
        DataGridView15.Item(3, DataGridView15.RowCount - 1).Value = TextBox154.Text
        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage23
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub ResetDatiFatturaPrincipale()
        TextBox153.Text = ""
        ' The placeholder shows the year-month-day layout that the date pickers below write into
        ' their text boxes.
        TextBox154.Text = "AAAA-MM-GG"
    End Sub

    ''' <summary>
    ''' Both panels follow the check box, so their inputs can only be edited while it is ticked.
    ''' </summary>
    Private Sub CheckBox27_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox27.CheckedChanged
        If CheckBox27.Checked = True Then
            Panel57.Enabled = True
            Panel58.Enabled = True
        Else
            Panel57.Enabled = False
            Panel58.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds one payment row for the current document, or replaces that document's rows after the
    ''' user confirms the overwrite and the 5-character check passes.
    ''' </summary>
    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        ' An amount still at its reset value "0.00", or either combo left empty, blocks the
        ' insert. Other spellings of zero, such as "0", still pass.
        If Not TextBox190.Text = "0.00" And Not ComboBox30.Text = "" And Not ComboBox31.Text = "" Then 'IMPORTO E MODALITà
            If FattibilitaInserisciDatiPagamento() = True Then
                InserisciDatiPagamento()
                ResetDatiPagamento()
            Else
                If MsgBox("I Dati della Fattura Principale della fattura " & TextBox41.Text & " risultano già inseriti." & vbCrLf & "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The check runs only on this overwrite path, not on a first insert.
                    If Not VerificaDatiPagamento() Then
                        MsgBox("Attenzione! I dati non sono corretti, controllare e riprovare.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        ' The loop runs backwards because RemoveAt shifts later rows up, and a
                        ' forward index would skip the row after each removal. It drops every
                        ' payment row with this document number before the replacement is added.
                        For index = DataGridView21.RowCount - 1 To 0 Step -1
                            If DataGridView21.Item(1, index).Value = TextBox41.Text Then
                                DataGridView21.Rows.RemoveAt(index)
                            End If
                        Next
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
    ''' Requires both TextBox197 and TextBox198 to hold exactly 5 characters. An empty box fails,
    ''' and so does a 4- or 6-character value; the content itself is not checked.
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
    ''' Same test as for the main data, run on DataGridView21: False as soon as any payment row
    ''' already carries this document number.
    ''' </summary>
    Public Function FattibilitaInserisciDatiPagamento()
        For index = 0 To DataGridView21.RowCount - 1
            If DataGridView21.Item(1, index).Value = TextBox41.Text Then
                Return (False)
            End If
        Next
        Return (True)
    End Function

    ''' <summary>
    ''' Restores the payment controls to the defaults that Button21 and the date fields test
    ''' against: "" for text, "0.00" for amounts and the date placeholder. The next payment
    ''' therefore starts from an empty entry.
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
    ''' Copies the payment controls into columns 0 to 23 of a new last row, so the column order here
    ''' defines the row layout used by anything that reads DataGridView21.
    ''' </summary>
    Private Sub InserisciDatiPagamento()
        DataGridView21.Rows.Add(1)
        DataGridView21.Item(0, DataGridView21.RowCount - 1).Value = DataGridView21.RowCount - 1
        DataGridView21.Item(1, DataGridView21.RowCount - 1).Value = TextBox41.Text
        DataGridView21.Item(2, DataGridView21.RowCount - 1).Value = ComboBox30.Text 'condizioni_pagamento
        DataGridView21.Item(3, DataGridView21.RowCount - 1).Value = TextBox184.Text
        DataGridView21.Item(4, DataGridView21.RowCount - 1).Value = TextBox125.Text
        DataGridView21.Item(5, DataGridView21.RowCount - 1).Value = TextBox186.Text
        ' The NumericUpDown's Decimal value is stored as it is, not as text like the other
        ' columns.
        DataGridView21.Item(6, DataGridView21.RowCount - 1).Value = NumericUpDown2.Value
        DataGridView21.Item(7, DataGridView21.RowCount - 1).Value = TextBox189.Text
        DataGridView21.Item(8, DataGridView21.RowCount - 1).Value = TextBox190.Text 'importo_pagamento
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

    Private Sub ComboBox63_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox63.SelectedIndexChanged
        Try
            ' Keeps the first two characters of the selected text. Text shorter than two
            ' characters makes Substring throw, and the catch then clears the box instead of
            ' failing the event.
            TextBox168.Text = ComboBox63.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox168.Text = ""
        End Try
    End Sub

    Private Sub ComboBox62_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox62.SelectedIndexChanged
        Try
            ' Same two-character extraction as above, feeding TextBox85, with an empty result when
            ' the text is too short.
            TextBox85.Text = ComboBox62.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox85.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Builds a year-month-day string by hand, adding a leading zero to month or day below 10.
    ''' Month 3 and day 5 give the suffix "-03-05"; month 11 and day 20 give "-11-20".
    ''' </summary>
    Private Sub DateTimePicker17_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker17.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""

        If DateTimePicker17.Value.Month < 10 Then
            mese = "0"
        End If

        If DateTimePicker17.Value.Day < 10 Then
            giorno = "0"
        End If

        ' Whatever date the picker shows is written into TextBox186, replacing the placeholder or
        ' any typed value.
        TextBox186.Text = DateTimePicker17.Value.Year & "-" & mese & DateTimePicker17.Value.Month & "-" & giorno & DateTimePicker17.Value.Day
    End Sub

    Private Sub DateTimePicker18_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker18.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""

        If DateTimePicker18.Value.Month < 10 Then
            mese = "0"
        End If

        If DateTimePicker18.Value.Day < 10 Then
            giorno = "0"
        End If

        ' Same zero-padded year-month-day format, written to TextBox189.
        TextBox189.Text = DateTimePicker18.Value.Year & "-" & mese & DateTimePicker18.Value.Month & "-" & giorno & DateTimePicker18.Value.Day
    End Sub

    Private Sub DateTimePicker19_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker19.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""

        If DateTimePicker19.Value.Month < 10 Then
            mese = "0"
        End If

        If DateTimePicker19.Value.Day < 10 Then
            giorno = "0"
        End If

        ' Same format for TextBox201.
        TextBox201.Text = DateTimePicker19.Value.Year & "-" & mese & DateTimePicker19.Value.Month & "-" & giorno & DateTimePicker19.Value.Day
    End Sub

    Private Sub DateTimePicker20_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker20.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""

        If DateTimePicker20.Value.Month < 10 Then
            mese = "0"
        End If

        If DateTimePicker20.Value.Day < 10 Then
            giorno = "0"
        End If

        ' Same format for TextBox203.
        TextBox203.Text = DateTimePicker20.Value.Year & "-" & mese & DateTimePicker20.Value.Month & "-" & giorno & DateTimePicker20.Value.Day
    End Sub

    Private Sub Button23_Click(sender As System.Object, e As System.EventArgs) Handles Button23.Click
        OpenFileDialog1.Filter = "File Tutti (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.ShowDialog()
        ' A cancelled dialog leaves FileName empty or pointing to a missing file, so nothing is
        ' changed.
        If IO.File.Exists(OpenFileDialog1.FileName) Then
            TextBox207.Text = OpenFileDialog1.FileName
            TextBox205.Text = OpenFileDialog1.SafeFileName
            ' The extension is the text after the last dot. For "report.pdf" the dot is at 6, so
            ' the start is 7 and the length is 10 - 7 = 3, giving "pdf". A name with no dot gives
            ' LastIndexOf -1, so the whole name is used.
            ComboBox32.SelectedItem = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1, OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1))
            ComboBox33.SelectedItem = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1, OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1))
        End If
    End Sub

    Private Sub CheckBox28_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox28.CheckedChanged
        If CheckBox28.Checked = True Then
            Panel60.Enabled = True
        Else
            Panel60.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Replaces every typed character with the character whose code Maius returns for its Asc code,
    ''' before the combo receives it.
    ''' </summary>
    Private Sub ComboBox33_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox33.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    Private Sub ComboBox33_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox33.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Only a path that still exists is encoded and added. After adding, the attachment inputs are
    ''' cleared.
    ''' </summary>
    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        If IO.File.Exists(TextBox207.Text) Then
            AggiungiAllegato()
            ResetAllegato()
        Else
            MsgBox("Nessun file selezionato o file selezionato inesistente!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole source as Base64 text and writes the decoded bytes to destFile, deleting any
    ''' existing file first. Text that is not valid Base64 makes FromBase64String throw before
    ''' destFile is touched.
    ''' </summary>
    Public Sub DecodeFile(ByVal srcFile As String, ByVal destFile As String)
        Dim objStreamReader As New IO.StreamReader(srcFile)
        Dim strBase64 As String = objStreamReader.ReadToEnd
        objStreamReader.Close()
        Dim bytes() As Byte = Convert.FromBase64String(strBase64)

        If IO.File.Exists(destFile) Then
            IO.File.Delete(destFile)
        End If

        Dim objFileStream As New IO.FileStream(destFile, IO.FileMode.Create)
        objFileStream.Write(bytes, 0, bytes.Length)
        objFileStream.Close()
    End Sub
    ''' <summary>
    ''' Reverse of DecodeFile: reads every byte of srcFile and writes it as one Base64 string,
    ''' replacing destfile's content because append is False.
    ''' </summary>
    Public Sub EncodeFile(ByVal srcFile As String, ByVal destfile As String)
        Dim objFileStream As New IO.FileStream(srcFile, IO.FileMode.Open, IO.FileAccess.Read)
        ' The array is sized from the stream length through CInt, so a file larger than
        ' Integer.MaxValue bytes overflows here.
        Dim bytes(CInt(objFileStream.Length) - 1) As Byte
        objFileStream.Read(bytes, 0, CInt(objFileStream.Length))
        objFileStream.Close()

        Dim strBase64 As String = Convert.ToBase64String(bytes)
        Dim objStreamWriter As New IO.StreamWriter(destfile, False)
        objStreamWriter.Write(strBase64)
        objStreamWriter.Close()
    End Sub

    ''' <summary>
    ''' Stores the attachment itself in the grid as Base64 text, built by a round trip through a
    ''' temporary file in the startup folder.
    ''' </summary>
    Private Sub AggiungiAllegato()
        Dim fileAtt As String = ""
        DataGridView22.Rows.Add(1)
        DataGridView22.Item(0, DataGridView22.RowCount - 1).Value = DataGridView22.RowCount - 1
        DataGridView22.Item(1, DataGridView22.RowCount - 1).Value = TextBox41.Text


        ' Any previous temporary file is removed first, so the text read back comes only from this
        ' encoding.
        If IO.File.Exists(Application.StartupPath & "\FileAttchmentTemp.txt") Then
            System.IO.File.Delete(Application.StartupPath & "\FileAttchmentTemp.txt")
        End If

        EncodeFile(TextBox207.Text, Application.StartupPath & "\FileAttchmentTemp.txt")

        Dim MyFile As String = Application.StartupPath & "\FileAttchmentTemp.txt"
        Dim objReader As New System.IO.StreamReader(MyFile)
        fileAtt = objReader.ReadToEnd
        objReader.Close()
        ' Column 2 holds the whole encoded file. Columns 3 to 6 hold the name, the two extension
        ' combos and TextBox206.
        DataGridView22.Item(2, DataGridView22.RowCount - 1).Value = fileAtt
        DataGridView22.Item(3, DataGridView22.RowCount - 1).Value = TextBox205.Text
        DataGridView22.Item(4, DataGridView22.RowCount - 1).Value = ComboBox32.Text
        DataGridView22.Item(5, DataGridView22.RowCount - 1).Value = ComboBox33.Text
        DataGridView22.Item(6, DataGridView22.RowCount - 1).Value = TextBox206.Text
        TabControl9.SelectedTab = TabPage48
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub ResetAllegato()
        TextBox207.Text = ""
        TextBox205.Text = ""
        ComboBox32.Text = ""
        ComboBox33.Text = ""
        TextBox206.Text = ""
    End Sub

    Private Sub DataGridView21_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.Button = MouseButtons.Right Then
            ' A right click asks to delete the current row, identified in the prompt by its column
            ' 0 value. The row removed is CurrentRow, not necessarily the row under the mouse.
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare Dati Pagamento ID_Riga " & DataGridView21.Item(0, DataGridView21.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView21.Rows.RemoveAt(DataGridView21.CurrentRow.Index)
            End If
        End If
    End Sub

    Private Sub DataGridView22_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.Button = MouseButtons.Right Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare Allegato ID_Riga " & DataGridView22.Item(0, DataGridView22.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView22.Rows.RemoveAt(DataGridView22.CurrentRow.Index)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes TextBox172's text to a file named from ComboBox1 in upper case, TextBox3, "_" and
    ''' TextBox4, in a folder the user picks. The invoice is then marked as generated.
    ''' </summary>
    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        AggiornaVisulizzazioni2()
        FolderBrowserDialog1.SelectedPath = Application.StartupPath
        Dim IDAzienda As String = TextBox4.Text
        If IDAzienda.Length > 4 Then
            IDAzienda = TextBox4.Text
        End If
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' An existing file is deleted only after the user confirms. Answering No exits before
            ' any write or database update.
            If IO.File.Exists(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & IDAzienda & ".xml") Then
                If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    IO.File.Delete(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & IDAzienda & ".xml")
                Else
                    MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
            ' AppendAllText creates the file when it is missing, and the file was deleted just
            ' above if it existed. The result therefore holds exactly TextBox172's text.
            IO.File.AppendAllText(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & IDAzienda & ".xml", TextBox172.Text)

            ' The database flag is set only after the file write returns, so an exception in the
            ' write leaves the invoice unflagged.
            ImpostaFattureComeGenerateXML()

            MsgBox("File " & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & IDAzienda & ".xml Generato.", MsgBoxStyle.Information)
        Else
            MsgBox("Operazione Annullata. File XML non generato.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Sets GENERATA to 'SI' on every FattureElettroniche row whose DOC equals TextBox9's number,
    ''' using the shared connection.
    ''' </summary>
    Private Sub ImpostaFattureComeGenerateXML()

        ' TextBox9's text is converted implicitly to Integer, so a non-numeric value throws here
        ' before the connection is opened.
        Dim Doc As Integer = TextBox9.Text

        Dim comm As OleDb.OleDbDataAdapter
        Dim mysqlCommand As MySqlCommand

        ' The connection is opened only when closed, and closed again at the end.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim esegui As Object
        esegui = "UPDATE FattureElettroniche SET GENERATA='SI' WHERE DOC=@doc"

        mysqlCommand = New MySqlCommand(esegui, objConnection)
        mysqlCommand.Parameters.AddWithValue("@doc", Doc)
        comm = mysqlCommand.ExecuteScalar()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub NumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown4.ValueChanged
        Try
            ' The interval is in milliseconds, so 2.5 seconds becomes Int(2500) = 2500. A value of
            ' 0 is rejected by the Timer and lands in the catch.
            Timer1.Interval = Int(NumericUpDown4.Value * 1000)
        Catch ex As Exception
            ' Any rejected value falls back to 10 seconds.
            Timer1.Interval = 10000
        End Try
    End Sub

    Private Sub TextBox57_TextChanged(sender As Object, e As EventArgs) Handles TextBox57.TextChanged
        ControllodocumentoAttivo()
    End Sub

    Private Sub TextBox147_TextChanged(sender As Object, e As EventArgs) Handles TextBox147.TextChanged
        ControllodocumentoAttivo()
    End Sub

    ''' <summary>
    ''' The document tabs and panels are shown only while both the number (TextBox57) and the year
    ''' (TextBox147) are filled in. Clearing either one hides them again.
    ''' </summary>
    Private Sub ControllodocumentoAttivo()
        If Not TextBox57.Text = "" And Not TextBox147.Text = "" Then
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
    ''' The grid of documents is refilled after the save, so it shows the saved or replaced
    ''' document.
    ''' </summary>
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        AggiornaVisulizzazioni2()
        SAVEDOCUMENTO()
        RiempiGrigliaDocumenti()
    End Sub

    ''' <summary>
    ''' Counts DocFtPA rows with this number and year. With a count above zero, the existing data is
    ''' deleted through DeleteALL and emitted again; otherwise a new document is emitted. Either
    ''' path first asks for confirmation.
    ''' </summary>
    Private Sub SAVEDOCUMENTO()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim passa As Object = "SELECT Count(*) FROM DocFtPA WHERE Numero=@numero AND Anno=@anno"
        Dim mysqlCommand = New MySqlCommand(passa, objConnection)
        mysqlCommand.Parameters.AddWithValue("@numero", TextBox57.Text)
        mysqlCommand.Parameters.AddWithValue("@anno", TextBox147.Text)
        Dim mysqlReader As MySqlDataReader = mysqlCommand.ExecuteReader
        mysqlReader.Read()
        ' Count(*) always returns one row, so Read is not checked before column 0 is converted to
        ' Integer.
        Dim controllatot As Integer = mysqlReader(0)
        mysqlReader.Close()

        If controllatot > 0 Then
            ' Answering No leaves everything unchanged and exits.
            If MsgBox("Salvare le modifiche del documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'Salvo un documento con stesso P_I DOC ANNO e TIPO
                DeleteALL(TextBox57.Text, TextBox147.Text)
                emettifatturaNORMALE()
                ' The text is compared with the number 0 by VB conversion. Any non-zero value
                ' sends the invoice online and closes this form instead of saving locally.
                If Principale.TextBoxFOL.Text <> 0 Then
                    UpFatturaOnLine()
                End If

                If Principale.TextBoxFOL.Text <> 0 Then
                    ' Online invoices are unlocked only when neither ModFattura nor DelFattura is
                    ' visible.
                    If ModFattura.Visible = False And DelFattura.Visible = False Then
                        SbloccaFattureOnline()
                    End If
                    Me.Close()
                    Exit Sub
                Else
                    ' The local path saves the document and then its electronic-invoice data, in
                    ' that order.
                    SalvaDOC()
                    SalvaFtPA()
                End If
            Else
                'Annullato
                Exit Sub
            End If
        Else
            ' Same sequence as the update path, but without deleting old data, since no row exists
            ' for this number and year.
            If MsgBox("Salvare il documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                emettifatturaNORMALE()
                If Principale.TextBoxFOL.Text <> 0 Then
                    UpFatturaOnLine()
                End If
                If Principale.TextBoxFOL.Text <> 0 Then
                    If ModFattura.Visible = False And DelFattura.Visible = False Then
                        SbloccaFattureOnline()
                    End If
                    Me.Close()
                    Exit Sub
                Else
                    SalvaDOC()
                    SalvaFtPA()
                End If
            Else
                'Annullato
                Exit Sub
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
