' Lets the user attach signed copies of electronic invoices and manage PdA records: create, edit,
' delete, add invoice files to one, and close one. Records move between the PdA, FileGruppo, iPdA
' and FattureElettroniche tables through objConnection and appear in DataGridView24 (the PdA list)
' and DataGridView25 (files of the selected PdA). Files sit on disk under
' PercorsoDati\ArchivioFtPA\File and are copied into PercorsoDati\ArchivioFtPA\PdA\<IDPdA>\. Each
' database method opens objConnection if it is closed and closes it at the end, so a caller that
' calls one of them must reopen the connection before its own queries. Several handlers first
' require Principale.TextBox7 to read "SI", and a PdA counts as closed once iPdA holds a row whose
' PdaID equals its IDPdA.
Imports System.Data.OleDb
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the current DataGridView23 row, where column 16 names the archive holding the
    ''' signed copy: any value other than "Esterna" or empty lets the user pick the file, and the
    ''' two special values only show a message.
    ''' </summary>
    Private Sub Button81_Click(sender As System.Object, e As System.EventArgs) Handles Button81.Click

        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim IDFattura As Integer = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value

        If DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value <> "Esterna" And DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value <> "" Then
            OpenFileDialog1.Title = "Selezionare il file firmato dall'archivio " & DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value & "."
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If System.IO.File.Exists(OpenFileDialog1.FileName) Then
                    ' Only the bare file name (SafeFileName) is kept, and overwrite is True, so
                    ' picking another file with the same name replaces the earlier archived copy.
                    System.IO.File.Copy(OpenFileDialog1.FileName, Principale.PercorsoDati & "\ArchivioFtPA\File\" & OpenFileDialog1.SafeFileName, True)

                    DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value = OpenFileDialog1.SafeFileName

                    Dim comando As OleDbCommand
                    Dim adattatore As OleDbDataAdapter
                    ' OleDb placeholders are positional, so the parameters must be added in SQL
                    ' order: the file name for FileFirmato first, then the invoice ID from column
                    ' 0.
                    comando = New OleDbCommand("UPDATE FattureElettroniche SET FileFirmato=? WHERE ID=?", objConnection)
                    comando.Parameters.AddWithValue("?", DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value.ToString)
                    comando.Parameters.AddWithValue("?", IDFattura)
                    adattatore = comando.ExecuteScalar

                    riempiGRIGLIAfatture()

                Else
                    MsgBox("File Inesistente! Operazione Annullata!", vbExclamation)
                    Exit Sub
                End If
            Else
                MsgBox("Operazione Annullata!", vbExclamation)
                Exit Sub
            End If
        Else
            ' Reached only when column 16 is "Esterna" or empty, and each value gets its own
            ' message.
            If DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value = "Esterna" Then
                MsgBox("Richiedere la copia al proprio archiviatore.", MsgBoxStyle.Information)
            End If
            If DataGridView23.Item(16, DataGridView23.CurrentRow.Index).Value = "" Then
                MsgBox("Nessuna copia archiviata!!!", vbExclamation)
            End If
        End If

    End Sub

    Private Sub Button82_Click(sender As System.Object, e As System.EventArgs) Handles Button82.Click
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Opens the SdI signature verification page in the default browser through the shell.
        System.Diagnostics.Process.Start("https://sdi.fatturapa.gov.it/SdI2FatturaPAWeb/AccediAlServizioAction.do?pagina=verifica_firma_sdi")
    End Sub

    Private Sub Button88_Click(sender As System.Object, e As System.EventArgs) Handles Button88.Click
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Carries the invoice ID and the signed file name to another tab, and TextBox365 is the
        ' file name that Button86 later inserts into a PdA.
        TextBox366.Text = DataGridView23.Item(0, DataGridView23.CurrentRow.Index).Value
        TextBox365.Text = DataGridView23.Item(15, DataGridView23.CurrentRow.Index).Value
        TabControl6.SelectedTab = TabPage31
    End Sub

    Private Sub Button86_Click(sender As System.Object, e As System.EventArgs) Handles Button86.Click

        If DataGridView24.RowCount = 0 Then Exit Sub

        ' Refreshes DataGridView25 and copies any missing files first, and because
        ' AggiornaListaFilePdA closes objConnection when it ends, the insert below reopens it.
        AggiornaListaFilePdA()

        If MsgBox("Inserire il file " & TextBox365.Text & " nell'archivio ID:" & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim comando As OleDbCommand
            Dim adattatore As OleDbDataAdapter
            ' IDiPdA and Impronta are stored empty and FileImpronta is fixed to 'SHA-256'; FileID
            ' is the name with every ".xml" and ".p7m" removed wherever it occurs, so
            ' "ABC.xml.p7m" gives "ABC".
            comando = New OleDbCommand("INSERT INTO FileGruppo (IDiPdA,FileID,FileImpronta,IDPdA,FileNome,Impronta) VALUES ('',?,'SHA-256',?,?,'')", objConnection)
            comando.Parameters.AddWithValue("?", TextBox365.Text.Replace(".xml", "").Replace(".p7m", ""))
            comando.Parameters.AddWithValue("?", Convert.ToString(DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value))
            comando.Parameters.AddWithValue("?", TextBox365.Text)
            adattatore = comando.ExecuteScalar

            ' Copy runs without overwrite, so it throws if the PdA folder already holds a file
            ' with that name, and the FileGruppo row has already been inserted by then.
            System.IO.File.Copy(Principale.PercorsoDati & "\ArchivioFtPA\File\" & TextBox365.Text, Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & "\" & TextBox365.Text)

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView25 from the FileGruppo rows of the selected PdA and colours column 2:
    ''' green when the file is in the PdA folder, or has just been copied there from
    ''' ArchivioFtPA\File, red when it is in neither.
    ''' </summary>
    Private Sub AggiornaListaFilePdA()
        If DataGridView24.RowCount = 0 Then Exit Sub

        DataGridView25.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim comando As OleDbCommand
        Dim lettore As OleDbDataReader
        Dim RecordCount As Integer
        Dim SQL As Object

        Dim IDpda As String = ""

        ' With no current row the read fails silently and IDpda stays empty, so the count query
        ' runs with an empty key.
        Try
            IDpda = DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value.ToString
        Catch ex As Exception

        End Try

        ' The count is taken first and the loop then reads exactly that many rows, so the grid
        ' rows are added by index 0 to RecordCount-1.
        SQL = "SELECT Count(*) FROM FileGruppo WHERE IDPdA=?"
        comando = New OleDbCommand(SQL, objConnection)
        comando.Parameters.AddWithValue("?", IDpda)
        lettore = comando.ExecuteReader()
        lettore.Read()
        RecordCount = lettore.Item(0)
        lettore.Close()
        If RecordCount > 0 Then
            SQL = "SELECT * FROM FileGruppo WHERE IDPdA=?"
            Dim comando2 As OleDbCommand = New OleDbCommand(SQL, objConnection)
            comando2.Parameters.AddWithValue("?", DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value.ToString)
            Dim lettore2 As OleDbDataReader = comando2.ExecuteReader
            For i = 0 To RecordCount - 1
                lettore2.Read()
                DataGridView25.Rows.Add(1)
                DataGridView25.Item(0, i).Value = lettore2.Item(0)
                DataGridView25.Item(1, i).Value = lettore2.Item(4)
                DataGridView25.Item(2, i).Value = lettore2.Item(5)
                ' Field 4 is used as the PdA folder and field 5 as the file name; with
                ' PercorsoDati "D:\Dati", "P1" and "a.xml", D:\Dati\ArchivioFtPA\PdA\P1\a.xml is
                ' checked, then D:\Dati\ArchivioFtPA\File\a.xml as the copy source.
                If Not System.IO.File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & lettore2.Item(4) & "\" & lettore2.Item(5)) Then
                    If System.IO.File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\File\" & lettore2.Item(5)) Then
                        System.IO.File.Copy(Principale.PercorsoDati & "\ArchivioFtPA\File\" & lettore2.Item(5), Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & lettore2.Item(4) & "\" & lettore2.Item(5))
                        DataGridView25.Item(2, i).Style.BackColor = Color.GreenYellow
                    Else
                        DataGridView25.Item(2, i).Style.BackColor = Color.Red
                    End If
                Else
                    DataGridView25.Item(2, i).Style.BackColor = Color.GreenYellow
                End If
            Next
            lettore2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView24 from PdA, with columns 0–2 taken from fields 0–2 and column 3 set to
    ''' "SI" or "NO" by whether iPdA has a row for that PdA, then refreshes the file list.
    ''' </summary>
    Private Sub AggiornaListaPdA()
        DataGridView24.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL As Object
        Dim comando As OleDbCommand
        Dim lettore As OleDbDataReader
        Dim RecordCount As Integer

        SQL = "SELECT Count(*) FROM PdA"
        comando = New OleDbCommand(SQL, objConnection)
        lettore = comando.ExecuteReader()
        lettore.Read()
        RecordCount = lettore.Item(0)
        lettore.Close()
        If RecordCount > 0 Then
            SQL = "SELECT * FROM PdA"
            Dim comando2 As OleDbCommand = New OleDbCommand(SQL, objConnection)
            Dim lettore2 As OleDbDataReader = comando2.ExecuteReader
            For i = 0 To RecordCount - 1
                lettore2.Read()
                DataGridView24.Rows.Add(1)
                DataGridView24.Item(0, i).Value = lettore2.Item(0)
                DataGridView24.Item(1, i).Value = lettore2.Item(1)
                ' Makes sure every listed PdA has the folder that Button86 and
                ' AggiornaListaFilePdA copy files into.
                If Not System.IO.Directory.Exists(Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & lettore2.Item(1) & "\") Then
                    System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & lettore2.Item(1) & "\")
                End If
                DataGridView24.Item(2, i).Value = lettore2.Item(2)

                Dim comando3 As OleDbCommand
                Dim lettore3 As OleDbDataReader
                Dim RecordCount2 As Integer

                ' Column 3 filled from this count is what Button87 reads to refuse closing a PdA a
                ' second time.
                SQL = "SELECT Count(*) FROM iPdA WHERE PdaID=?"
                comando3 = New OleDbCommand(SQL, objConnection)
                comando3.Parameters.AddWithValue("?", lettore2.Item(1).ToString)
                lettore3 = comando3.ExecuteReader()
                lettore3.Read()
                RecordCount2 = lettore3.Item(0)
                lettore3.Close()
                If RecordCount2 > 0 Then
                    DataGridView24.Item(3, i).Value = "SI"
                Else
                    DataGridView24.Item(3, i).Value = "NO"
                End If

            Next
            lettore2.Close()
            ' Selection is set only when rows were loaded, so with an empty PdA table the grid is
            ' simply left empty.
            DataGridView24.ClearSelection()
            DataGridView24.Rows(0).Selected = True
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Called after the connection is closed, because AggiornaListaFilePdA opens and closes its
        ' own.
        AggiornaListaFilePdA()

    End Sub

    Private Sub Button92_Click(sender As System.Object, e As System.EventArgs) Handles Button92.Click
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The ID becomes a folder name under ArchivioFtPA\PdA, so path separators are refused
        ' before any database work.
        If TextBox364.Text.Contains("\") Or TextBox364.Text.Contains("/") Then
            MsgBox("Caratteri \ o / non ammessi.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If TextBox364.Text = "" Or TextBox361.Text = "" Then
            MsgBox("Inserire un ID ed una Descrizione.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL As Object
        Dim comando As OleDbCommand

        ' Duplicate IDs are refused, and this early exit closes the connection itself because
        ' AggiornaListaPdA is not reached.
        SQL = "SELECT Count(*) FROM PdA WHERE IDPdA=?"
        comando = New OleDbCommand(SQL, objConnection)
        comando.Parameters.AddWithValue("?", TextBox364.Text)
        Dim lettore As OleDbDataReader = comando.ExecuteReader()
        lettore.Read()
        Dim RecordCount As Integer = lettore.Item(0)
        lettore.Close()
        If RecordCount > 0 Then
            MsgBox("Valore ID già in uso.", MsgBoxStyle.Critical)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If

        Dim comando2 As OleDbCommand
        Dim adattatore2 As OleDbDataAdapter

        comando2 = New OleDbCommand("INSERT INTO PdA (IDPdA,Descrizione) VALUES (?,?)", objConnection)
        comando2.Parameters.AddWithValue("?", TextBox364.Text)
        comando2.Parameters.AddWithValue("?", TextBox361.Text)
        adattatore2 = comando2.ExecuteScalar
        ' The folder is created together with the record, so the later file copies have a target.
        System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox364.Text & "\")

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        AggiornaListaPdA()
    End Sub

    ''' <summary>
    ''' Only the description changes: the closed check matches iPdA on the text ID in column 1,
    ''' while the UPDATE keys on the numeric ID in column 0.
    ''' </summary>
    Private Sub Button85_Click(sender As System.Object, e As System.EventArgs) Handles Button85.Click

        If MsgBox("Modificare i dati del PdA ID:" & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim comando As OleDbCommand
            Dim adattatore As OleDbDataAdapter
            Dim SQL As Object
            Dim lettore As OleDbDataReader
            Dim RecordCount As Integer

            SQL = "SELECT Count(*) FROM iPdA WHERE PdaID=?"
            comando = New OleDbCommand(SQL, objConnection)
            comando.Parameters.AddWithValue("?", DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value.ToString)
            lettore = comando.ExecuteReader()
            lettore.Read()
            RecordCount = lettore.Item(0)
            lettore.Close()
            If RecordCount > 0 Then
                MsgBox("PdA già chiuso. Impossibile modificare.", MsgBoxStyle.Critical)
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                Exit Sub
            Else
                comando = New OleDbCommand("UPDATE PdA SET Descrizione=? WHERE ID=?", objConnection)
                comando.Parameters.AddWithValue("?", TextBox361.Text)
                ' The UPDATE targets the selected row, the one the prompt and the closed check name.
                comando.Parameters.AddWithValue("?", CInt(DataGridView24.Item(0, DataGridView24.CurrentRow.Index).Value))
                adattatore = comando.ExecuteScalar
            End If

        End If
        ' Runs even when the user answers No, and on the update path it is also the call that
        ' closes the connection opened above.
        AggiornaListaPdA()

    End Sub

    ''' <summary>
    ''' A click changes the current PdA, so the file list is reloaded and TextBox369, which
    ''' aggiornaCheck and Button87 read, is set to the row's ID.
    ''' </summary>
    Private Sub DataGridView24_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView24.CellClick
        AggiornaListaFilePdA()
        TextBox369.Text = DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value
        aggiornaCheck()
    End Sub

    Private Sub DataGridView24_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView24.CellContentClick

    End Sub

    ''' <summary>
    ''' Loads the row into the edit fields that Button92 (TextBox364, TextBox361) and Button85
    ''' (TextBox361) read, and TextBox367 receives the numeric ID.
    ''' </summary>
    Private Sub DataGridView24_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView24.CellDoubleClick
        TextBox367.Text = DataGridView24.Item(0, DataGridView24.CurrentRow.Index).Value
        TextBox364.Text = DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value
        TextBox361.Text = DataGridView24.Item(2, DataGridView24.CurrentRow.Index).Value
        TextBox369.Text = DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value
        VerificheStep(TextBox369.Text)
        aggiornaCheck()
    End Sub

    Private Sub VerificheStep(ByVal IDnum As String)

    End Sub

    ''' <summary>
    ''' Mirrors Button85, but removes only the PdA row, and its FileGruppo rows and folder are left
    ''' untouched by this code.
    ''' </summary>
    Private Sub Button83_Click(sender As System.Object, e As System.EventArgs) Handles Button83.Click
        If MsgBox("Eliminare i dati del PdA ID:" & DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim comando As OleDbCommand
            Dim adattatore As OleDbDataAdapter
            Dim SQL As Object
            Dim lettore As OleDbDataReader
            Dim RecordCount As Integer

            SQL = "SELECT Count(*) FROM iPdA WHERE PdaID=?"
            comando = New OleDbCommand(SQL, objConnection)
            comando.Parameters.AddWithValue("?", DataGridView24.Item(1, DataGridView24.CurrentRow.Index).Value.ToString)
            lettore = comando.ExecuteReader()
            lettore.Read()
            RecordCount = lettore.Item(0)
            lettore.Close()
            If RecordCount > 0 Then
                MsgBox("PdA già chiuso. Impossibile Eliminare.", MsgBoxStyle.Critical)
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                Exit Sub
            Else
                comando = New OleDbCommand("DELETE FROM PdA WHERE ID=?", objConnection)
                ' The DELETE takes its target from the selected row, the one the prompt and the
                ' closed check name.
                comando.Parameters.AddWithValue("?", CInt(DataGridView24.Item(0, DataGridView24.CurrentRow.Index).Value))
                adattatore = comando.ExecuteScalar
            End If

        End If
        AggiornaListaPdA()

    End Sub

    ''' <summary>
    ''' Checks run in order: Archiviato checkbox set by aggiornaCheck, module, grid column 3,
    ''' non-empty TextBox368, then two iPdA counts; only when all pass are ChiudiPdA, aggiornaCheck
    ''' and AggiornaListaiPdA called.
    ''' </summary>
    Private Sub Button87_Click(sender As System.Object, e As System.EventArgs) Handles Button87.Click

        If CheckBox68.Checked = False Then
            MsgBox("Il PdA non risulta 'Archiviato'.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo 'Fatturazione Plus'.", vbInformation)
            Exit Sub
        End If

        If DataGridView24.Item(3, DataGridView24.CurrentRow.Index).Value = "SI" Then
            MsgBox("il PdA è già stato chiuso!", vbExclamation)
            Exit Sub
        End If

        If TextBox368.Text = "" Then
            MsgBox("Inserire l'ID del iDpA.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim RecordCountID As Integer
        Dim RecordCountPdA As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim SQL As Object
        Dim comando As OleDbCommand
        Dim lettore As OleDbDataReader

        SQL = "SELECT count(*) FROM iPdA WHERE ID=?"
        comando = New OleDbCommand(SQL, objConnection)
        ' CInt throws on text that is not numeric, such as "abc", and this happens while the
        ' connection is already open.
        comando.Parameters.AddWithValue("?", CInt(TextBox368.Text))
        lettore = comando.ExecuteReader()
        lettore.Read()
        RecordCountID = lettore.Item(0)
        lettore.Close()

        Dim comando2 As OleDbCommand
        Dim lettore2 As OleDbDataReader

        ' This uses TextBox369 (set by the last grid click), whereas the column 3 check above uses
        ' the current row, so both views of closure are checked.
        SQL = "SELECT count(*) FROM iPdA WHERE PdaID=?"
        comando2 = New OleDbCommand(SQL, objConnection)
        comando2.Parameters.AddWithValue("?", TextBox369.Text)
        lettore2 = comando2.ExecuteReader()
        lettore2.Read()
        RecordCountPdA = lettore2.Item(0)
        lettore2.Close()

        ' Closed before the messages and before ChiudiPdA, so every exit below leaves the
        ' connection closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If RecordCountPdA > 0 Then
            MsgBox("L'iPdA relativo a questo PdA è già stato generato", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If RecordCountID > 0 Then
            MsgBox("L'iPdA indicato è già stato generato", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        ChiudiPdA()
        aggiornaCheck()
        AggiornaListaiPdA()

    End Sub


    ''' <summary>
    ''' Aggiorna le spunte di avanzamento: PdA (TextBox369) Zippato, Firmato, Marcato, Archiviato e
    ''' Chiuso; iPdA (TextBox373) Firmato, Marcato, Archiviato.
    ''' </summary>
    Private Sub aggiornaCheck()
        ' All eight boxes are reset first, so a missing record or a failed query leaves them
        ' unchecked rather than showing the previous PdA's state.
        CheckBox65.Checked = False : CheckBox66.Checked = False : CheckBox67.Checked = False : CheckBox68.Checked = False
        CheckBox69.Checked = False : CheckBox70.Checked = False : CheckBox71.Checked = False : CheckBox72.Checked = False
        ' Any exception ends the reads silently, and boxes already set keep their values.
        Try
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim comando As OleDbCommand
            Dim lettore As OleDbDataReader
            If TextBox369.Text <> "" Then
                comando = New OleDbCommand("SELECT Zippato,Firmato,Marcato,Archiviato,Chiuso FROM PdA WHERE IDPdA=?", objConnection)
                comando.Parameters.AddWithValue("?", TextBox369.Text)
                lettore = comando.ExecuteReader()
                If lettore.Read() Then
                    CheckBox65.Checked = StatoAttivo(lettore.Item(0))
                    CheckBox66.Checked = StatoAttivo(lettore.Item(1))
                    CheckBox67.Checked = StatoAttivo(lettore.Item(2))
                    CheckBox68.Checked = StatoAttivo(lettore.Item(3))
                    CheckBox69.Checked = StatoAttivo(lettore.Item(4))
                End If
                lettore.Close()
            End If
            If TextBox373.Text <> "" Then
                comando = New OleDbCommand("SELECT Firmato,Marcato,Archiviato FROM iPdA WHERE ID=?", objConnection)
                comando.Parameters.AddWithValue("?", TextBox373.Text)
                lettore = comando.ExecuteReader()
                If lettore.Read() Then
                    CheckBox70.Checked = StatoAttivo(lettore.Item(0))
                    CheckBox71.Checked = StatoAttivo(lettore.Item(1))
                    CheckBox72.Checked = StatoAttivo(lettore.Item(2))
                End If
                lettore.Close()
            End If
        Catch ex As Exception
        End Try
        ' Placed outside the Try so the connection is closed even when a query threw.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' True for any value whose text is neither empty nor "NO": "SI" gives True, "NO" False, DBNull
    ''' (whose text is empty) False, and the match is case-sensitive, so "no" gives True.
    ''' </summary>
    Private Function StatoAttivo(ByVal Valore As Object) As Boolean
        Return Valore.ToString <> "" And Valore.ToString <> "NO"
    End Function
End Class
