Imports System.IO

' Home archiving of the e-invoices (FatturePA, SET ARCHIVIATA, archiviazione domestica, "Masterizzare
' adesso l'archivio CD-ROM?"): the signed files of the archive (ArchivioFtPA\File) copied into a
' folder named after the archive on the support chosen (the CD-ROM to burn, a USB key), and the
' archive's name recorded as the one of the e-invoice selected in FatturePA's list.
Public Class ArchiviazioneDomesticaFtPA

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then TextBox2.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("Indicare il nome dell'archivio e la cartella in cui crearlo.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Archivio As String = TextBox2.Text & "\" & TextBox1.Text
        Directory.CreateDirectory(Archivio)
        For Each FileFirmato As String In Directory.GetFiles(Principale.PercorsoDati & "\ArchivioFtPA\File")
            File.Copy(FileFirmato, Archivio & "\" & Path.GetFileName(FileFirmato), True)
        Next
        ' FatturePA writes the name as the RifArchivio of its selected e-invoice.
        FatturePA.TextBox353.Text = TextBox1.Text
        MsgBox("Archivio " & TextBox1.Text & " creato.", MsgBoxStyle.Information)
        Me.Close()
    End Sub

End Class
