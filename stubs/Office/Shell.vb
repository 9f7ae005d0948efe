' Stand-in for the Windows shell automation object (CreateObject("Shell.Application"), found by the
' ProgId below), which the program uses to put a folder's files into a zip: NameSpace(folder).Items,
' each item's Path, NameSpace(file.zip).CopyHere(items or item, options) and the zip's Items.Count.
' Only those members, done with System.IO.Compression.
' Compiled into the program.

Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices

Namespace Global.Shell32

    <ProgId("Shell.Application"), ComVisible(True)>
    Public Class Shell
        ''' <summary>A folder, or a .zip file seen as a folder.</summary>
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            ' The program writes Windows paths; "\" is read as the separator here too.
            Dim percorso As String = Path.GetFullPath(CStr(vDir).Replace("\"c, Path.DirectorySeparatorChar))
            If Not Directory.Exists(percorso) AndAlso Not File.Exists(percorso) Then Return Nothing
            Return New Folder(percorso, CStr(vDir))
        End Function
    End Class

    Public Class Folder
        Private ReadOnly percorso As String
        ' The folder as the program wrote it: its items' Path is spelt the same way.
        Private ReadOnly scritto As String

        Friend Sub New(ByVal percorso As String, ByVal scritto As String)
            Me.percorso = percorso
            Me.scritto = scritto.TrimEnd("\"c, "/"c)
        End Sub

        ''' <summary>The files and subfolders directly in the folder, or at the top of the zip.</summary>
        Public Function Items() As FolderItems
            If File.Exists(percorso) Then
                Using zip As ZipArchive = ZipFile.OpenRead(percorso)
                    Return New FolderItems(zip.Entries.Select(Function(v) Path.Combine(percorso, v.FullName.Split("/"c)(0))).Distinct().ToArray(), scritto)
                End Using
            End If
            Return New FolderItems(Directory.GetFileSystemEntries(percorso), scritto)
        End Function

        ''' <summary>Adds the items (files, and subfolders with their files) to the zip this folder stands for.</summary>
        Public Sub CopyHere(ByVal vItem As Object, Optional ByVal vOptions As Object = Nothing)
            If Not percorso.EndsWith(".zip", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("CopyHere: solo verso un file .zip")
            Dim voci As IEnumerable(Of String) = If(TypeOf vItem Is FolderItems, DirectCast(vItem, FolderItems).Percorsi, If(TypeOf vItem Is FolderItem, {DirectCast(vItem, FolderItem).Percorso}, {CStr(vItem)}))
            Using zip As ZipArchive = ZipFile.Open(percorso, ZipArchiveMode.Update)
                For Each voce As String In voci
                    Dim radice As String = Path.GetDirectoryName(voce)
                    Dim files As String() = If(Directory.Exists(voce), Directory.GetFiles(voce, "*", SearchOption.AllDirectories), {voce})
                    For Each f As String In files
                        ' The zip being written can lie among the items: it is not put into itself.
                        If String.Equals(Path.GetFullPath(f), percorso, StringComparison.OrdinalIgnoreCase) Then Continue For
                        Dim nome As String = f.Substring(radice.Length).TrimStart(Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar, "/"c)
                        Dim esistente As ZipArchiveEntry = zip.GetEntry(nome)
                        If esistente IsNot Nothing Then esistente.Delete()
                        zip.CreateEntryFromFile(f, nome)
                    Next
                Next
            End Using
        End Sub
    End Class

    Public Class FolderItems
        Implements IEnumerable

        Friend ReadOnly Percorsi As String()
        Private ReadOnly scritto As String

        Friend Sub New(ByVal percorsi As String(), ByVal scritto As String)
            Me.Percorsi = percorsi
            Me.scritto = scritto
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Percorsi.Select(Function(p) New FolderItem(p, scritto & "\" & Path.GetFileName(p))).GetEnumerator()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Percorsi.Length
            End Get
        End Property
    End Class

    Public Class FolderItem
        Friend ReadOnly Percorso As String
        Private ReadOnly scritto As String

        Friend Sub New(ByVal percorso As String, ByVal scritto As String)
            Me.Percorso = percorso
            Me.scritto = scritto
        End Sub

        ''' <summary>The item's full path, spelt as the program wrote its folder.</summary>
        Public ReadOnly Property Path As String
            Get
                Return scritto
            End Get
        End Property
    End Class

End Namespace
