' Collects the data of an electronic invoice in a Windows Forms window and turns it into rows of
' three grids: main-invoice references in DataGridView15, payment details in DataGridView21 and
' Base64-encoded attachments in DataGridView22. Each insert method writes the invoice identifier
' from TextBox41 into column 1, and the feasibility checks use that column to find rows already
' entered for the invoice. After each insert, a reset puts the fields back to the placeholders
' "AAAA-MM-GG" and "0.00", which the button handlers treat as empty. The export and save handlers
' use the shared objConnection, opening it when it is closed and closing it before they return.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a date that is not the placeholder and a non-empty TextBox153. If the invoice has no
    ''' row yet, a new row is added directly. Otherwise the user must confirm, and every row for the
    ''' invoice is removed before the new one is inserted.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        If TextBox154.Text <> "AAAA-MM-GG" And TextBox153.Text <> "" Then
            If FattibilitaInserisciDatiFatturaPrincipale() = True Then
                InserisciDatiFatturaPrincipale()
                ResetDatiFatturaPrincipale()
            Else
                If MsgBox("I Dati della Fattura Principale della fattura " & TextBox41.Text & " risultano già inseriti." & Chr(13) & Chr(10) & "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The loop runs from the last row down to the first, so RemoveAt never shifts
                    ' a row that has not been checked yet.
                    For i = DataGridView15.RowCount - 1 To 0 Step -1
                        If DataGridView15.Item(1, i).Value = TextBox41.Text Then
                            DataGridView15.Rows.RemoveAt(i)
                        End If
                    Next
                    InserisciDatiFatturaPrincipale()
                    ResetDatiFatturaPrincipale()
                End If
            End If
        Else
            MsgBox("Dati insufficienti per l'inserimento.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Returns False as soon as any row has column 1 equal to TextBox41. An empty grid therefore
    ''' returns True.
    ''' </summary>
    Public Function FattibilitaInserisciDatiFatturaPrincipale()
        For i = 0 To DataGridView15.RowCount - 1
            If DataGridView15.Item(1, i).Value = TextBox41.Text Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub InserisciDatiFatturaPrincipale()
        DataGridView15.Rows.Add(1)
        ' Column 0 gets the new row's index at insertion time, e.g. 0 for the first row of an
        ' empty grid. It reflects the grid's size at that moment rather than a running counter.
        DataGridView15.Item(0, DataGridView15.RowCount - 1).Value = DataGridView15.RowCount - 1
        DataGridView15.Item(1, DataGridView15.RowCount - 1).Value = TextBox41.Text
        DataGridView15.Item(2, DataGridView15.RowCount - 1).Value = TextBox153.Text
        DataGridView15.Item(3, DataGridView15.RowCount - 1).Value = TextBox154.Text
        ' Switches the tab pages so the user sees the grid that has just been filled.
        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage23
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' The date is put back to the placeholder that Button20_Click rejects, so the same data cannot
    ''' be inserted twice by accident.
    ''' </summary>
    Private Sub ResetDatiFatturaPrincipale()
        TextBox153.Text = ""
        TextBox154.Text = "AAAA-MM-GG"

    End Sub

    ''' <summary>
    ''' While CheckBox27 is cleared, both panels and their child controls are disabled.
    ''' </summary>
    Private Sub CheckBox27_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox27.CheckedChanged
        If CheckBox27.Checked = True Then
            Panel57.Enabled = True
            Panel58.Enabled = True
        Else
            Panel57.Enabled = False
            Panel58.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Requires an amount other than "0.00" and text in both combo boxes. An amount typed as "0" or
    ''' "0,00" passes this check because the comparison is on text.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        If TextBox190.Text <> "0.00" And ComboBox30.Text <> "" And ComboBox31.Text <> "" Then
            If FattibilitaInserisciDatiPagamento() = True Then
                InserisciDatiPagamento()
                ResetDatiPagamento()
            Else
                If MsgBox("I Dati della Fattura Principale della fattura " & TextBox41.Text & " risultano già inseriti." & Chr(13) & Chr(10) & "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Only this overwrite path checks TextBox197 and TextBox198, before the old
                    ' rows are removed, so on failure the earlier rows for this invoice stay.
                    If VerificaDatiPagamento() = False Then
                        MsgBox("Attenzione! I dati non sono corretti, controllare e riprovare.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    For i = DataGridView21.RowCount - 1 To 0 Step -1
                        If DataGridView21.Item(1, i).Value = TextBox41.Text Then
                            DataGridView21.Rows.RemoveAt(i)
                        End If
                    Next
                    InserisciDatiPagamento()
                    ResetDatiPagamento()
                End If
            End If
        Else
            MsgBox("Dati insufficienti per l'inserimento. (Condizioni;Modalità;Importo)", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Passes only when TextBox197 and TextBox198 each hold exactly 5 characters. An empty box
    ''' fails.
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
    ''' Same duplicate test as FattibilitaInserisciDatiFatturaPrincipale, but run against the
    ''' payment grid DataGridView21.
    ''' </summary>
    Public Function FattibilitaInserisciDatiPagamento()
        For i = 0 To DataGridView21.RowCount - 1
            If DataGridView21.Item(1, i).Value = TextBox41.Text Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Every field that InserisciDatiPagamento reads is reset here. TextBox190 goes back to "0.00",
    ''' which makes Button21_Click refuse a second insert until an amount is entered again.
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
    ''' Writes 24 columns: column 0 is the row index, column 1 the invoice, columns 2 to 23 the
    ''' payment fields. ComboBox31 is validated by Button21_Click but is not stored in any column.
    ''' </summary>
    Private Sub InserisciDatiPagamento()
        DataGridView21.Rows.Add(1)
        DataGridView21.Item(0, DataGridView21.RowCount - 1).Value = DataGridView21.RowCount - 1
        DataGridView21.Item(1, DataGridView21.RowCount - 1).Value = TextBox41.Text
        DataGridView21.Item(2, DataGridView21.RowCount - 1).Value = ComboBox30.Text
        DataGridView21.Item(3, DataGridView21.RowCount - 1).Value = TextBox184.Text
        DataGridView21.Item(4, DataGridView21.RowCount - 1).Value = TextBox125.Text
        DataGridView21.Item(5, DataGridView21.RowCount - 1).Value = TextBox186.Text
        ' NumericUpDown2 is stored as its Decimal value, while every other column receives text.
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
    ''' Copies the first two characters of the selection into TextBox168, e.g. "AB-xyz" gives "AB".
    ''' Substring throws when the text is shorter than two characters, and the catch then clears the
    ''' box.
    ''' </summary>
    Private Sub ComboBox63_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox63.SelectedIndexChanged
        Try
            TextBox168.Text = ComboBox63.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox168.Text = ""
        End Try

    End Sub

    Private Sub ComboBox62_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox62.SelectedIndexChanged
        Try
            TextBox85.Text = ComboBox62.Text.Substring(0, 2)
        Catch ex As Exception
            TextBox85.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Builds a year-month-day string with zero padding, e.g. month 3 and day 7 give year-03-07.
    ''' This matches the "AAAA-MM-GG" placeholder used in TextBox186.
    ''' </summary>
    Private Sub DateTimePicker17_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker17.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker17.Value.Month < 10 Then mese = "0"
        If DateTimePicker17.Value.Day < 10 Then giorno = "0"
        TextBox186.Text = DateTimePicker17.Value.Year & "-" & mese & DateTimePicker17.Value.Month & "-" & giorno & DateTimePicker17.Value.Day
    End Sub

    ''' <summary>
    ''' Same formatting as DateTimePicker17, written into TextBox189.
    ''' </summary>
    Private Sub DateTimePicker18_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker18.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker18.Value.Month < 10 Then mese = "0"
        If DateTimePicker18.Value.Day < 10 Then giorno = "0"
        TextBox189.Text = DateTimePicker18.Value.Year & "-" & mese & DateTimePicker18.Value.Month & "-" & giorno & DateTimePicker18.Value.Day
    End Sub

    ''' <summary>
    ''' Same formatting, written into TextBox201.
    ''' </summary>
    Private Sub DateTimePicker19_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker19.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker19.Value.Month < 10 Then mese = "0"
        If DateTimePicker19.Value.Day < 10 Then giorno = "0"
        TextBox201.Text = DateTimePicker19.Value.Year & "-" & mese & DateTimePicker19.Value.Month & "-" & giorno & DateTimePicker19.Value.Day
    End Sub

    ''' <summary>
    ''' Same formatting, written into TextBox203.
    ''' </summary>
    Private Sub DateTimePicker20_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker20.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker20.Value.Month < 10 Then mese = "0"
        If DateTimePicker20.Value.Day < 10 Then giorno = "0"
        TextBox203.Text = DateTimePicker20.Value.Year & "-" & mese & DateTimePicker20.Value.Month & "-" & giorno & DateTimePicker20.Value.Day
    End Sub

    ''' <summary>
    ''' The dialog's result is not checked; File.Exists on FileName decides whether the fields are
    ''' filled. The extension after the last dot is selected in both combo boxes, e.g. "report.pdf"
    ''' has its last dot at 6, so Substring(7, 3) gives "pdf". A name with no dot yields the whole
    ''' name.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        OpenFileDialog1.Filter = "File Tutti (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.ShowDialog()
        If IO.File.Exists(OpenFileDialog1.FileName) Then
            TextBox207.Text = OpenFileDialog1.FileName
            TextBox205.Text = OpenFileDialog1.SafeFileName
            ComboBox32.SelectedItem = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1, OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1))
            ComboBox33.SelectedItem = OpenFileDialog1.SafeFileName.Substring(OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1, OpenFileDialog1.SafeFileName.Length - (OpenFileDialog1.SafeFileName.LastIndexOf(".") + 1))
        End If
    End Sub

    ''' <summary>
    ''' While CheckBox28 is cleared, Panel60 is disabled.
    ''' </summary>
    Private Sub CheckBox28_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox28.CheckedChanged
        If CheckBox28.Checked = True Then
            Panel60.Enabled = True
        Else
            Panel60.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each typed character's code is passed to Maius, and the returned code replaces the keystroke
    ''' before the combo box sees it.
    ''' </summary>
    Private Sub ComboBox33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox33.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    Private Sub ComboBox33_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox33.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Rechecks that the path still exists at click time, since TextBox207 can be edited by hand
    ''' after browsing.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        If IO.File.Exists(TextBox207.Text) Then
            AggiungiAllegato()
            ResetAllegato()
        Else
            MsgBox("Nessun file selezionato o file selezionato inesistente!", MsgBoxStyle.Exclamation)
        End If
    End Sub


    'Funzioni Estese'
    Public Sub DecodeFile(ByVal srcFile As String, ByVal destFile As String)
        ' Reverses EncodeFile: it reads the whole source as Base64 text and writes the decoded
        ' bytes. Text that is not valid Base64 makes FromBase64String throw before the destination
        ' is touched.
        Dim reader As IO.StreamReader
        reader = New System.IO.StreamReader(srcFile)
        Dim Str As String = reader.ReadToEnd()
        reader.Close()
        Dim binData() As Byte
        binData = System.Convert.FromBase64String(Str)
        ' Any existing destination is deleted first, so the file ends up with exactly the decoded
        ' bytes.
        If IO.File.Exists(destFile) Then IO.File.Delete(destFile)
        Dim writer As New IO.FileStream(destFile, System.IO.FileMode.Create)
        writer.Write(binData, 0, binData.Length)
        writer.Close()
    End Sub
    ''' <summary>
    ''' Reads the source file into a buffer sized to its length, then writes it as a single Base64
    ''' string. The False argument to StreamWriter overwrites the destination instead of appending
    ''' to it.
    ''' </summary>
    Public Sub EncodeFile(ByVal srcFile As String, ByVal destfile As String)
        Dim fs As New IO.FileStream(srcFile, IO.FileMode.Open, IO.FileAccess.Read)
        Dim byData(fs.Length - 1) As Byte
        fs.Read(byData, 0, fs.Length)
        fs.Close()
        Dim encodedData As String
        encodedData = System.Convert.ToBase64String(byData)


        Dim objWriter As New System.IO.StreamWriter(destfile, False)
        objWriter.Write(encodedData)
        objWriter.Close()
    End Sub

    ''' <summary>
    ''' The attachment passes through a temporary file in the startup folder: it is encoded there,
    ''' then read back, and the Base64 text is stored in column 2 of DataGridView22. The temporary
    ''' file is left in place afterwards.
    ''' </summary>
    Private Sub AggiungiAllegato()
        Dim CodedFile As String = ""

        DataGridView22.Rows.Add(1)
        DataGridView22.Item(0, DataGridView22.RowCount - 1).Value = DataGridView22.RowCount - 1
        DataGridView22.Item(1, DataGridView22.RowCount - 1).Value = TextBox41.Text
        ' Deletes the temporary file before EncodeFile writes it again.
        If IO.File.Exists(Application.StartupPath & "\FileAttchmentTemp.txt") Then
            IO.File.Delete(Application.StartupPath & "\FileAttchmentTemp.txt")
        End If
        EncodeFile(TextBox207.Text, Application.StartupPath & "\FileAttchmentTemp.txt")
        Dim reader As IO.StreamReader
        reader = New System.IO.StreamReader(Application.StartupPath & "\FileAttchmentTemp.txt")
        CodedFile = reader.ReadToEnd()
        reader.Close()

        DataGridView22.Item(2, DataGridView22.RowCount - 1).Value = CodedFile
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



    Private Sub DataGridView21_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView21.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Eliminare Dati Pagamento ID_Riga " & DataGridView21.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView21.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    Private Sub DataGridView22_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView22.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Eliminare Allegato ID_Riga " & DataGridView22.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView22.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' AggiornaVisulizzazioni2 runs first, then the text of TextBox172 is written to a file named
    ''' from ComboBox1 in upper case, TextBox3, an underscore and TextBox4, with the .xml extension.
    ''' </summary>
    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        AggiornaVisulizzazioni2()

        FolderBrowserDialog1.SelectedPath = Application.StartupPath
        'CREO IL FILE
        Dim SerieClossa As String = TextBox4.Text
        ' Both branches leave SerieClossa equal to TextBox4.Text, so the file name always uses the
        ' full text.
        If SerieClossa.Length > 4 Then
            SerieClossa = TextBox4.Text
        End If

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            If System.IO.File.Exists(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & SerieClossa & ".xml") = True Then
                If MsgBox("Il file corrispondente esiste già. Sovrascrivere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The file is deleted on confirmation because File.AppendAllText below would
                    ' otherwise add the text to the end of the old content.
                    System.IO.File.Delete(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & SerieClossa & ".xml")
                Else
                    MsgBox("Operazione Annullata. File XML non sovrascritto.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
            System.IO.File.AppendAllText(FolderBrowserDialog1.SelectedPath & "\" & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & SerieClossa & ".xml", TextBox172.Text)
            ' The record is marked as generated only after the file has been written. A cancelled
            ' dialog or a refused overwrite leaves the record untouched.
            ImpostaFattureComeGenerateXML()
            MsgBox("File " & ComboBox1.Text.ToUpper & TextBox3.Text & "_" & SerieClossa & ".xml Generato.", MsgBoxStyle.Information)
        Else
            MsgBox("Operazione Annullata. File XML non generato.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Sets GENERATA to 'SI' on the FattureElettroniche rows whose DOC equals TextBox9. The
    ''' connection is closed afterwards only if it is open.
    ''' </summary>
    Private Sub ImpostaFattureComeGenerateXML()
        ' The implicit conversion of TextBox9.Text to Integer throws when the text is not a
        ' number, and this happens before the connection is opened.
        Dim doc As Integer = TextBox9.Text

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim adp As OleDbDataAdapter
        Dim cmd As MySqlCommand
        Dim sql As Object
        sql = "UPDATE FattureElettroniche SET GENERATA='" & "SI" & "' WHERE DOC=" & doc
        cmd = New MySqlCommand(sql, objConnection)
        adp = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts seconds to milliseconds, e.g. 2.5 gives 2500. A value of 0 is rejected by
    ''' Timer.Interval, which must be at least 1, and the catch then falls back to 10000 ms.
    ''' </summary>
    Private Sub NumericUpDown4_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown4.ValueChanged
        Try
            Timer1.Interval = Int(NumericUpDown4.Value * 1000)
        Catch ex As Exception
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
    ''' Runs from both TextChanged handlers. The editing area appears only while both the document
    ''' number (TextBox57) and the year (TextBox147) are filled.
    ''' </summary>
    Private Sub ControllodocumentoAttivo()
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
    ''' RiempiGrigliaDocumenti runs after SAVEDOCUMENTO returns, whichever path the save took.
    ''' </summary>
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        AggiornaVisulizzazioni2()
        SAVEDOCUMENTO()
        RiempiGrigliaDocumenti()
    End Sub

    ''' <summary>
    ''' Counts DocFtPA rows with the same number and year, using parameters. A count above zero is
    ''' treated as an edit and zero as a new document. In both cases the user must confirm, and
    ''' declining closes the connection and returns.
    ''' </summary>
    Private Sub SAVEDOCUMENTO()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As MySqlCommand
        Dim sql As Object
        Dim adotbl As MySqlDataReader
        Dim Esiste As Integer
        sql = "SELECT Count(*) FROM DocFtPA WHERE Numero=@Numero AND Anno=@Anno"
        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Numero", TextBox57.Text)
        cmd.Parameters.AddWithValue("@Anno", TextBox147.Text)
        ' The reader is closed right after the count is read, because a MySqlConnection allows
        ' only one open reader at a time and the later calls may reuse the same connection.
        adotbl = cmd.ExecuteReader
        adotbl.Read()
        Esiste = adotbl.Item(0)
        adotbl.Close()
        'DOC ESISTE
        If Esiste > 0 Then
            If MsgBox("Salvare le modifiche del documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'CANCELLO IL VECCHIO DOC E SALVO IL NUOVO
                DeleteALL(TextBox57.Text, TextBox147.Text)

                'SALVO DOC DATASET E FtPA
                emettifatturaNORMALE()

                'TENTO DI INVIARE SERVIZIO FATTURA ON-LINE
                If Principale.TextBoxFOL.Text <> 0 Then
                    UpFatturaOnLine()
                End If

                If Principale.TextBoxFOL.Text <> 0 Then
                    ' SbloccaFattureOnline is called only when both ModFattura and DelFattura are
                    ' hidden.
                    If ModFattura.Visible = False And DelFattura.Visible = False Then
                        SbloccaFattureOnline()
                    End If
                    Me.Close()
                    objConnection.Close()
                    Exit Sub
                Else
                    'SALVA DATASET
                    SalvaDOC()
                    'SALVA FtPA
                    SalvaFtPA()
                End If
            Else
                objConnection.Close()
                Exit Sub
            End If
            'DOC NON ESISTE (QUINDI é UN NUOVO DOC)
        Else
            If MsgBox("Salvare il documento N°:" & TextBox57.Text & ", Anno:" & TextBox147.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'SALVO DOC DATASET E FtPA
                emettifatturaNORMALE()

                'TENTO DI INVIARE SERVIZIO FATTURA ON-LINE
                If Principale.TextBoxFOL.Text <> 0 Then
                    UpFatturaOnLine()
                End If

                If Principale.TextBoxFOL.Text <> 0 Then
                    If ModFattura.Visible = False And DelFattura.Visible = False Then
                        SbloccaFattureOnline()
                    End If
                    Me.Close()
                    objConnection.Close()
                    Exit Sub
                Else
                    'SALVA DATASET
                    SalvaDOC()
                    'SALVA FtPA
                    SalvaFtPA()
                End If
            Else
                objConnection.Close()
                Exit Sub
            End If
        End If

        ' Reached only on the local path, after SalvaDOC and SalvaFtPA. The other paths have
        ' already closed the connection and returned.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

End Class
