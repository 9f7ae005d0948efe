' Zips a record's iPdA folder and stores the zip name in the iPdA table, fills the record's name
' and ID when a grid row is clicked, and saves the value FileHASHSHA1 returns for a chosen file
' both as a .hash file and in the record's Impronta field. TextBox371 (folder and file name) and
' TextBox373 (ID) are set by the grid click and read by both Zip2 and Button110, so a row must be
' selected before either runs. Both open objConnection only if it is closed and close it when
' done.
Imports System.Data.OleDb
Imports System.IO
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient



Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    Sub Zip2()

        ' With PercorsoDati "C:\D" and TextBox371 "X", the source is C:\D\ArchivioFtPA\iPdA\X\ and
        ' the archive is C:\D\ArchivioFtPA\iPdA\X\ZIP\X.zip, inside the source folder itself.
        ZippaCartella(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\", Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\ZIP\", TextBox371.Text & ".zip")


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql3 As Object
        strsql3 = "UPDATE iPdA SET Zippato=? " _
                      & "WHERE ID=?"
        Dim comando3 As New OleDbCommand(strsql3, objConnection)
        ' The stored value is the bare file name, such as "X.zip", not the full path.
        comando3.Parameters.AddWithValue("@Zippato", TextBox371.Text & ".zip")
        comando3.Parameters.AddWithValue("@ID", TextBox373.Text)
        Dim adattatore3 As OleDbDataAdapter = comando3.ExecuteScalar()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Puts every item of Cartella into the zip NomeZip of CartellaZip (made anew) through the
    ''' shell, for the iPdA (Zip2) and the PdA (Button91).
    ''' </summary>
    Sub ZippaCartella(ByVal Cartella As String, ByVal CartellaZip As String, ByVal NomeZip As String)

        Dim objShell = CreateObject("Shell.Application")

        Dim Dir As Object, File As Object
        Dim newZip() As Byte = { _
     80, 75, 5, 6, 0, 0, _
     0, 0, 0, 0, 0, 0, _
     0, 0, 0, 0, 0, 0, _
     0, 0, 0, 0}
        ' The ZIP folder is created on the first run. With False, WriteAllBytes replaces any
        ' earlier archive of the same name instead of appending to it.
        If Not Directory.Exists(CartellaZip) Then
            Directory.CreateDirectory(CartellaZip)
        Else
        End If
        FileIO.FileSystem.WriteAllBytes(CartellaZip & NomeZip, newZip, False)

        Dir = objShell.NameSpace(Cartella)

        File = objShell.NameSpace(CartellaZip & NomeZip)
        ' Flag 4 hides the shell's progress dialog. Every item in the record folder except the ZIP
        ' subfolder is copied into the archive, one at a time.
        Dim Attesi As Integer = 0
        ' Without the check on the next line, the ZIP folder holding the archive would itself be
        ' copied in, because it sits inside Cartella. With Cartella "C:\D\X\" the excluded path is
        ' "C:\D\X\ZIP", compared case-insensitively after trimming a trailing backslash.
        For Each Elemento As Object In Dir.Items
            If Not String.Equals(CStr(Elemento.Path).TrimEnd("\"c), Cartella & "ZIP", StringComparison.OrdinalIgnoreCase) Then
                File.CopyHere(Elemento, 4)
                Attesi += 1
                ' The loop polls the archive every 100 ms until its item count reaches the number
                ' of items queued so far. Each copy therefore lands before the next starts, and
                ' before the method returns.
                Do While File.Items.Count < Attesi
                    System.Threading.Thread.Sleep(100)
                Loop
            End If
        Next

    End Sub

    Private Sub DataGridView26_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView26.CellClick

        ' Column 1 holds the folder and file name and column 0 the record ID.
        TextBox371.Text = DataGridView26.Item(1, DataGridView26.CurrentRow.Index).Value
        TextBox373.Text = DataGridView26.Item(0, DataGridView26.CurrentRow.Index).Value
        AggiornaListaFileiPdA()
        aggiornaCheck()

    End Sub
    Private Sub DataGridView26_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView26.CellContentClick

    End Sub


    Private Sub Button110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button110.Click


        ' Works only when Principale.TextBox7 reads exactly "SI".
        If Principale.TextBox7.Text <> "SI" Then
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""Fatturazione Plus"".", MsgBoxStyle.Information)
            Exit Sub

        End If


        OpenFileDialog1.Title = "Selezionare il file dall'archivio " & DataGridView26.Item(3, DataGridView26.CurrentRow.Index).Value & "."


        Dim objDataReaderReport As OleDbDataReader
        Dim objCommandReport As OleDbCommand


        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then


            Dim percorso As String = OpenFileDialog1.FileName
            Dim nomefile As String = OpenFileDialog1.SafeFileName

            ' The old file is deleted first because AppendAllText would otherwise add the new
            ' value after the old one.
            If File.Exists(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".hash") Then
                File.Delete(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".hash")
            Else

            End If


            File.AppendAllText(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".hash", FileHASHSHA1(percorso))
            ' Cancelling the folder dialog skips only this copy; the database update below still
            ' runs.
            If FolderBrowserDialog3.ShowDialog() = DialogResult.OK Then File.Copy(Principale.PercorsoDati & "\ArchivioFtPA\iPdA\" & TextBox371.Text & "\iPdA_" & TextBox371.Text & ".hash", Path.Combine(FolderBrowserDialog3.SelectedPath, "iPdA_" & TextBox371.Text & ".hash"), True)

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim strsql As Object
            Dim adattatore As OleDbDataAdapter

            strsql = "SELECT count(*) FROM iPdA WHERE ID=?"
            objCommandReport = New OleDbCommand(strsql, objConnection)
            objCommandReport.Parameters.AddWithValue("@ID", TextBox373.Text)
            objDataReaderReport = objCommandReport.ExecuteReader()
            objDataReaderReport.Read()
            ' The update runs only if a row with this ID exists. With zero rows, only the .hash
            ' file written above is kept.
            If objDataReaderReport(0) > 0 Then
                strsql = "UPDATE iPdA SET Impronta=? " _
                      & "WHERE ID=?"
                Dim comando3 As New OleDbCommand(strsql, objConnection)
                comando3.Parameters.AddWithValue("@Impronta", FileHASHSHA1(percorso))
                comando3.Parameters.AddWithValue("@ID", TextBox373.Text)
                adattatore = comando3.ExecuteScalar()

            End If

            objDataReaderReport.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Else
            ' Reached when the file dialog is cancelled. Nothing is written in that case.
            MsgBox("File Inesistente! Operazione Annullata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

    End Sub


End Class
