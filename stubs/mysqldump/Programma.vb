' Stand-in for mysqldump.exe, the dump program that the shop program runs from its folder in the
' MySQL mode (Opzioni > Database > Esporta, the backup on exit and on closing); the program downloads
' it from its maker, which can't be had here. It hands on to Debian's mariadb-dump.
' Use: mysqldump.exe --user=U --password=P --host=H DATABASE -r FILE
' The arguments go on as they are, but the file after -r, a Windows path, is turned into a Linux
' path (its backslashes into slashes, as MONO_IOMAP does); mariadb-dump's exit code is returned.

Module Programma

    Function Main(ByVal args As String()) As Integer
        Dim argomenti As New List(Of String)
        For i As Integer = 0 To args.Length - 1
            Dim valore As String = args(i)
            If i > 0 AndAlso args(i - 1) = "-r" Then valore = valore.Replace("\"c, "/"c)
            argomenti.Add("""" & valore.Replace("\", "\\").Replace("""", "\""") & """")
        Next
        Using dump As Process = Process.Start(New ProcessStartInfo("mariadb-dump", String.Join(" ", argomenti)) With {.UseShellExecute = False})
            dump.WaitForExit()
            Return dump.ExitCode
        End Using
    End Function

End Module
