' Undoes the stages of a package's workflow (closing, signing, time-stamp marking and archiving)
' by deleting the files each stage produced and resetting the matching SI/NO flags in the PdA and
' iPdA tables. It also fills two grids: one lists iPdA records, the other shows each record's
' files, colored green or red by whether the file exists. Other handlers copy a chosen signed or
' marked file into the record's folder, rewrite the stored XML to disk, or pass on to Zip2. Every
' routine opens the shared objConnection on demand and closes it before returning. Each file path
' is built as PercorsoDati\ArchivioFtPA\iPdA\<folder name>\…, and the undo buttons check the stage
' checkboxes before calling aggiornaCheck.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    Private Sub CancArchiviato()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As Object

        ' Clears the archive name and resets Archiviato on the PdA row whose IDPdA is in
        ' TextBox369; the value travels as a positional OleDb parameter.
        strQuery = "UPDATE PdA SET NomeArchivio='',Archiviato='NO' WHERE IDPdA=?"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBox369.Text)
        objDataAdapter = objCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button103_Click(sender As System.Object, e As System.EventArgs) Handles Button103.Click
        'In cancellazione è necessario prima cancellare gli eventuali files costruiti.
        'iPdA...iPDA_...xml
        'iPdA...iPDA_...zip
        'iPdA...iPDA_...firmato.p7m
        'iPdA...iPDA_...marcato.m7m
        If CheckBox69.Checked = False Then
            ' The checkboxes form a chain: 69 closed, 70 signed, 71 marked, 72 archived. This
            ' button runs only when its own stage is checked and the next stage is not, so stages
            ' are undone newest first.
            MsgBox("Il PdA selezionato non è stato Chiuso.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox70.Checked = True Then
            MsgBox("Impossibile procedere. il PdA risulta in stato di lavorazione più avanzato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' aggiornaCheck runs after the undo so it sees the reset flags.
        CancChiusura()
        aggiornaCheck()
    End Sub
    Private Sub CancChiusura()
        ' Deletes the XML that closing produced, named iPdA_<name>.xml inside the folder named by
        ' TextBox368. For a name "X", the path is …\iPdA\X\iPdA_X.xml.
        If System.IO.File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox368.Text & "\iPdA_" & TextBox368.Text & ".xml") = True Then
            File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox368.Text & "\iPdA_" & TextBox368.Text & ".xml")
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand, objCommand_1 As System.Data.OleDb.OleDbCommand
        Dim objDataAdapter, objDataAdapter_1 As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As Object

        ' Two keys are used: TextBox369 selects the PdA row to reopen, and TextBox367 selects the
        ' iPdA rows whose PdaID matches, which are then deleted.
        strQuery = "UPDATE PdA SET Chiuso='NO' WHERE IDPdA=?"
        objCommand_1 = New OleDbCommand(strQuery, objConnection)
        objCommand_1.Parameters.AddWithValue("?", TextBox369.Text)
        objDataAdapter_1 = objCommand_1.ExecuteScalar()

        strQuery = "DELETE iPdA WHERE PdaID=?"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBox367.Text)
        objDataAdapter = objCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    Private Sub Button104_Click(sender As System.Object, e As System.EventArgs) Handles Button104.Click
        'In cancellazione è necessario prima cancellare gli eventuali files costruiti.
        'iPdA...iPDA_...xml
        'iPdA...iPDA_...zip
        'iPdA...iPDA_...firmato.p7m
        'iPdA...iPDA_...marcato.m7m
        If CheckBox70.Checked = False Then
            ' Undoing the signature needs 70 checked and 71 (marked) unchecked.
            MsgBox("L'iPdA selezionato non è stato Firmato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox71.Checked = True Then
            MsgBox("Impossibile procedere. L'iPdA risulta in stato di lavorazione più avanzato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CanciFirmato()
        aggiornaCheck()
    End Sub
    Private Sub CanciFirmato()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand, objCommand_1 As System.Data.OleDb.OleDbCommand
        Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        Dim nomefilefirmato As String
        Dim strQuery As Object

        ' The signed file's name is read before the UPDATE below blanks NomeFileFirmato; reversing
        ' the order would lose the name and leave the file on disk.
        strQuery = "SELECT NomeFileFirmato FROM iPdA WHERE ID=?"
        objCommand_1 = New OleDbCommand(strQuery, objConnection)
        objCommand_1.Parameters.AddWithValue("?", TextBox373.Text)
        objDataReader = objCommand_1.ExecuteReader()
        objDataReader.Read()
        nomefilefirmato = objDataReader(0).ToString()
        ' The reader is closed before another command runs on the same connection.
        objDataReader.Close()
        ' If the stored name is empty, the path ends at the folder. File.Exists returns False for
        ' a directory, so nothing is deleted.
        If System.IO.File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & nomefilefirmato) = True Then
            File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & nomefilefirmato)
        End If
        ' Clears both the full path and the bare name, matching the two values Button108 stores.
        strQuery = "UPDATE iPdA SET Firmato='NO',FileFirmato='',NomeFileFirmato='' WHERE ID=?"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBox373.Text)
        objDataAdapter = objCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button105_Click(sender As System.Object, e As System.EventArgs) Handles Button105.Click
        'In cancellazione è necessario prima cancellare gli eventuali files costruiti.
        'iPdA...iPDA_...xml
        'iPdA...iPDA_...zip
        'iPdA...iPDA_...firmato.p7m
        'iPdA...iPDA_...marcato.m7m
        If CheckBox71.Checked = False Then
            MsgBox("L'iPdA selezionato non è stato Marcato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' 72 (archived) is the only later stage that can block undoing the mark.
        If CheckBox72.Checked = True Then
            MsgBox("Impossibile procedere. L'iPdA risulta in stato di lavorazione più avanzato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CanciMarcato()
        aggiornaCheck()
    End Sub
    Private Sub CanciMarcato()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand, objCommand_1 As System.Data.OleDb.OleDbCommand
        Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        Dim nomefilemarcato As String
        Dim strQuery As Object

        ' Same read-then-delete-then-clear order as CanciFirmato, here for the marked file.
        ' MarcaturaTemporale2 is also blanked, which removes the 1 or 2 written by Button109.
        strQuery = "SELECT NomeFileMarcato FROM iPdA WHERE ID=?"
        objCommand_1 = New OleDbCommand(strQuery, objConnection)
        objCommand_1.Parameters.AddWithValue("?", TextBox373.Text)
        objDataReader = objCommand_1.ExecuteReader()
        objDataReader.Read()
        nomefilemarcato = objDataReader(0).ToString()
        objDataReader.Close()
        If System.IO.File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & nomefilemarcato) = True Then
            File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & nomefilemarcato)
        End If
        strQuery = "UPDATE iPdA SET MarcaturaTemporale2='',Marcato='NO',FileMarcato='',NomeFileMarcato='' WHERE ID=?"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBox373.Text)
        objDataAdapter = objCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub TextBox370_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox370.TextChanged
        ' Mirrors every edit of TextBox370 into TextBox372.
        TextBox372.Text = TextBox370.Text
    End Sub
    Private Sub Button106_Click(sender As System.Object, e As System.EventArgs) Handles Button106.Click
        'In cancellazione è necessario prima cancellare gli eventuali files costruiti.
        'iPdA...iPDA_...xml
        'iPdA...iPDA_...zip
        'iPdA...iPDA_...firmato.p7m
        'iPdA...iPDA_...marcato.m7m
        If CheckBox72.Checked = False Then
            MsgBox("Il PdA selezionato non è stato Archiviato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CanciArchiviato()
        aggiornaCheck()
    End Sub
    Private Sub CanciArchiviato()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim strQuery As Object

        ' Works on the iPdA row keyed by TextBox373, unlike CancArchiviato, which works on the PdA
        ' table keyed by TextBox369.
        strQuery = "UPDATE iPdA SET NomeArchivio='',Archiviato='NO' WHERE ID=?"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", TextBox373.Text)
        objDataAdapter = objCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub AggiornaListaiPdA()
        ' Rebuilds the list from scratch on each call, so rows removed from the table vanish from
        ' the grid.
        DataGridView26.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As Object
        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        Dim objCount As Integer

        'Contiamo quanti record sono presenti
        strQuery = "SELECT Count(*) FROM iPdA"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()

        objCount = objDataReader(0)
        objDataReader.Close()

        'Se c'è almeno 1 record
        If objCount > 0 Then
            strQuery = "SELECT * FROM iPdA"
            Dim objCommand_1 As New OleDbCommand(strQuery, objConnection)
            Dim objDataReader_1 As OleDbDataReader = objCommand_1.ExecuteReader()

            For i = 0 To objCount - 1
                objDataReader_1.Read()

                DataGridView26.Rows.Add(1)

                ' Grid columns 0–3 take record fields 0, 1, 5 and 18. Field 1 is also used as the
                ' folder name, so each listed record gets its folder created if it is missing.
                DataGridView26(0, i).Value = objDataReader_1(0)
                DataGridView26(1, i).Value = objDataReader_1(1)
                If Directory.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & objDataReader_1(1) & "\") = False Then
                    Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & objDataReader_1(1) & "\")
                End If
                DataGridView26(2, i).Value = objDataReader_1(5)
                DataGridView26(3, i).Value = objDataReader_1(18)
            Next
            objDataReader_1.Close()
            DataGridView26.ClearSelection()
            ' The first row is selected so the file grid filled next has a current record.
            DataGridView26.Rows(0).Selected = True
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Refreshes the file grid for the selected record after the connection is closed, since
        ' that routine opens its own.
        AggiornaListaFileiPdA()
    End Sub
    Private Sub AggiornaListaFileiPdA()
        DataGridView27.Rows.Clear()
        'Se l'archivio è vuoto allora esce
        If DataGridView26.RowCount = 0 Then Exit Sub
        Dim testo_query As String
        ' With no current row, CurrentRow is Nothing and reading Index throws. The catch turns
        ' that case into a silent exit before any database work.
        Try
            Dim currentRowIndex As Integer = DataGridView26.CurrentRow.Index
        Catch ex As Exception
            Exit Sub
        End Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand_2, objCommand As System.Data.OleDb.OleDbCommand
        Dim objDataReader_2, objDataReader As System.Data.OleDb.OleDbDataReader
        Dim objCount As Integer

        testo_query = ""
        ' If the selected ID no longer has a record, the connection is closed and the file grid
        ' stays empty.
        testo_query = "SELECT Count(*) FROM iPdA WHERE ID=?"
        objCommand_2 = New OleDbCommand(testo_query, objConnection)
        objCommand_2.Parameters.AddWithValue("?", DataGridView26(0, DataGridView26.CurrentRow.Index).Value)
        objDataReader_2 = objCommand_2.ExecuteReader

        objDataReader_2.Read()

        objCount = objDataReader_2(0)
        objDataReader_2.Close()

        If objCount = 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Exit Sub
        End If

        testo_query = ""
        ' The five columns are read by position below: 0 signed path, 1 marked path, 2 zip name, 3
        ' signed name, 4 marked name.
        testo_query = "SELECT FileFirmato,FileMarcato,Zippato,NomeFileFirmato,NomeFileMarcato FROM iPdA WHERE ID=?"
        objCommand = New OleDbCommand(testo_query, objConnection)
        objCommand.Parameters.AddWithValue("?", DataGridView26(0, DataGridView26.CurrentRow.Index).Value)
        objDataReader = objCommand.ExecuteReader

        objDataReader.Read()

        ' File grid rows are fixed: 0 XML, 1 signed, 2 marked, 3 zip. Column 2 turns GreenYellow
        ' when the file exists and Red when it does not.
        DataGridView27.Rows.Add(1)
        If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".xml") = True Then
            DataGridView27(0, 0).Value = DataGridView26(0, DataGridView26.CurrentRow.Index).Value
            DataGridView27(1, 0).Value = Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".xml"
            DataGridView27(2, 0).Value = "iPdA_" & TextBox371.Text & ".xml"
            DataGridView27(2, 0).Style.BackColor = Color.GreenYellow
        Else
            DataGridView27(2, 0).Style.BackColor = Color.Red
        End If
        ' Each later row has its own Try. A failure while reading one field leaves that row partly
        ' filled but lets the following rows still be built.
        Try
            DataGridView27.Rows.Add(1)
            DataGridView27(0, 1).Value = DataGridView26(0, DataGridView26.CurrentRow.Index).Value
            DataGridView27(1, 1).Value = objDataReader(0).ToString
            ' The signed and marked checks use the stored full path as is, while the zip check
            ' below composes its path from TextBox371's folder plus a ZIP subfolder.
            If File.Exists(objDataReader(0).ToString) = True Then
                DataGridView27(2, 1).Value = objDataReader(3).ToString
                DataGridView27(2, 1).Style.BackColor = Color.GreenYellow
            Else
                DataGridView27(2, 1).Style.BackColor = Color.Red
            End If

        Catch ex As Exception

        End Try
        Try
            DataGridView27.Rows.Add(1)
            DataGridView27(0, 2).Value = DataGridView26(0, DataGridView26.CurrentRow.Index).Value
            DataGridView27(1, 2).Value = objDataReader(1).ToString
            If File.Exists(objDataReader(1).ToString) = True Then
                DataGridView27(2, 2).Value = objDataReader(4).ToString
                DataGridView27(2, 2).Style.BackColor = Color.GreenYellow
            Else
                DataGridView27(2, 2).Style.BackColor = Color.Red
            End If
        Catch ex As Exception

        End Try
        Try
            DataGridView27.Rows.Add(1)
            DataGridView27(0, 3).Value = DataGridView26(0, DataGridView26.CurrentRow.Index).Value
            DataGridView27(1, 3).Value = objDataReader(2).ToString
            If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\ZIP\" & objDataReader(2).ToString) = True Then
                ' Unlike rows 1 and 2, the zip row puts the full path in column 2 instead of the
                ' bare name.
                DataGridView27(2, 3).Value = Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\ZIP\" & objDataReader(2).ToString
                DataGridView27(2, 3).Style.BackColor = Color.GreenYellow
            Else
                DataGridView27(2, 3).Style.BackColor = Color.Red
            End If
        Catch ex As Exception

        End Try

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    Private Sub Button107_Click(sender As System.Object, e As System.EventArgs) Handles Button107.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objDataReader As System.Data.OleDb.OleDbDataReader = Nothing
        Dim strQuery As Object

        Try
        ' Writes the XML kept in the FileXML column to iPdA_<name>.xml in the record's folder.
        strQuery = "SELECT FileXML FROM iPdA WHERE ID=?"
        objCommand = New OleDbCommand(strQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", DataGridView26(0, DataGridView26.CurrentRow.Index).Value)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        ' The old file is deleted first because AppendAllText would otherwise add the text after
        ' the existing content.
        If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".xml") = True Then
            File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".xml")
        End If
        File.AppendAllText(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".xml", objDataReader(0))
        Finally
            If objDataReader IsNot Nothing Then
                objDataReader.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub

    Private Sub Button108_Click_1(sender As System.Object, e As System.EventArgs) Handles Button108.Click
        ' The dialog title names the archive held in column 3 of the selected list row.
        OpenFileDialog1.Title = "Selezionare il file firmato dall'archivio " & DataGridView26(3, DataGridView26.CurrentRow.Index).Value & "."

        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(OpenFileDialog1.FileName) = True Then
                Dim nomefile As String

                nomefile = OpenFileDialog1.FileName
                ' Copies the chosen file into the record's folder, overwriting a same-named file,
                ' and shows the bare name in column 1 of the list.
                File.Copy(nomefile, Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & OpenFileDialog1.SafeFileName, True)
                DataGridView26(1, DataGridView26.CurrentRow.Index).Value = OpenFileDialog1.SafeFileName

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim objCommand As System.Data.OleDb.OleDbCommand
                Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter
                Dim strQuery As Object

                ' OleDb matches parameters by position, so the three AddWithValue calls must stay
                ' in the order of the question marks: full path, name, then ID from TextBox373.
                strQuery = "UPDATE iPdA SET Firmato='SI',FileFirmato=?,NomeFileFirmato=? WHERE ID=?"
                objCommand = New OleDbCommand(strQuery, objConnection)
                objCommand.Parameters.AddWithValue("?", Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & OpenFileDialog1.SafeFileName)
                objCommand.Parameters.AddWithValue("?", OpenFileDialog1.SafeFileName)
                objCommand.Parameters.AddWithValue("?", TextBox373.Text)
                objDataAdapter = objCommand.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            Else
                MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub
    Private Sub Button109_Click(sender As System.Object, e As System.EventArgs) Handles Button109.Click
        Dim marcatu As Integer
        ' marcatu is 1 when the user answers Yes (signed and marked files are the same) and 2
        ' otherwise. It is concatenated into the SQL as '1' or '2'.
        marcatu = 2
        Dim okmarcatu As MsgBoxResult
        okmarcatu = MsgBox("Il File Firmato ed il File Marcato coincidono?", MsgBoxStyle.YesNo)
        If okmarcatu = MsgBoxResult.Yes Then
            marcatu = 1
        End If

        OpenFileDialog1.Title = "Selezionare il file Marcato dall'archivio " & DataGridView26(3, DataGridView26.CurrentRow.Index).Value & "."

        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(OpenFileDialog1.FileName) = True Then
                Dim nomefile As String

                nomefile = OpenFileDialog1.FileName
                ' Same copy-and-register flow as Button108, writing the marked file's full path
                ' and name and setting Marcato to SI.
                File.Copy(nomefile, Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & OpenFileDialog1.SafeFileName, True)
                DataGridView26(1, DataGridView26.CurrentRow.Index).Value = OpenFileDialog1.SafeFileName

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim objCommand As System.Data.OleDb.OleDbCommand
                Dim objDataAdapter As System.Data.OleDb.OleDbDataAdapter
                Dim strQuery As Object

                ' Only the three question marks are parameters, filled in order with full path,
                ' name and ID; MarcaturaTemporale2 is already in the text.
                strQuery = "UPDATE iPdA SET MarcaturaTemporale2='" & marcatu & "',Marcato='SI',FileMarcato=?,NomeFileMarcato=? WHERE ID=?"
                objCommand = New OleDbCommand(strQuery, objConnection)
                objCommand.Parameters.AddWithValue("?", Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\" & OpenFileDialog1.SafeFileName)
                objCommand.Parameters.AddWithValue("?", OpenFileDialog1.SafeFileName)
                objCommand.Parameters.AddWithValue("?", TextBox373.Text)
                objDataAdapter = objCommand.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            Else
                MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            MsgBox("Operazione Annullata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub

    Private Sub Button111_Click(sender As System.Object, e As System.EventArgs) Handles Button111.Click
        ' An empty TextBox371 means no folder can be built, so no record counts as selected.
        If TextBox371.Text = "" Then
            MsgBox("Nessun iPdA selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The zip name comes from row 3, column 1 of the file grid, so this check depends on
        ' AggiornaListaFileiPdA having filled that row for the current record. If the zip already
        ' exists, Zip2 is not called.
        If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\ZIP\" & DataGridView27(1, 3).Value) = True Then
            MsgBox("L'iPdA selezionato è già stato portato in formato Zip.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Zip2()
    End Sub

End Class
