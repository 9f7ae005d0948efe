' Tests the updater form LorviTia.Form1 by driving it as the program would: each test rewrites
' Database.mdb in the output folder with a TABAGG table, then raises the form's OnLoad and calls
' its button handler by reflection. One update test serves a freshly generated Prova.exe over
' Python's http.server and checks that the program was replaced and the old bytes kept under OLD.
' The other points at a port where nothing listens and checks that the existing program was
' started instead. Every test shares the files in Application.StartupPath, so Preparazione must
' reset OLD and avviato.txt before each run.
Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Threading
Imports NUnit.Framework

' The updater reads the program it updates from TABAGG (ID=0) in the Database.mdb beside it.
' The runner is started from the test output folder, so Application.StartupPath is that folder.
<TestFixture>
Public Class Aggiornamento

    <TestCase("http://127.0.0.1:9/AGG/CyraTro.exe", "CyraTro")>
    <TestCase("http://127.0.0.1:9/Ottica/Standard.exe", "Standard")>
    Public Sub Form1LeggeIlProgrammaDaTABAGG(ByVal url As String, ByVal nome As String)
        ScriviTABAGG(url, nome)

        Using form As New LorviTia.Form1()
            Solleva(form, "OnLoad")
            ' TABAGG also holds row ID=1 named "Altro", so this passes only if the form took Nome
            ' from row 0, for example "CyraTro" and not "Altro".
            Assert.AreEqual(nome, Casella(form, "nomefile"))
        End Using
    End Sub

    ' The server of the updates is a folder served over HTTP on 127.0.0.1.
    <Test>
    Public Sub AggiornaIlProgrammaConQuelloScaricato()
        Dim programma As String = Preparazione("vecchio")
        Dim vecchio As Byte() = File.ReadAllBytes(programma)
        Dim nuovo As String = Path.Combine(Application.StartupPath, "Server", "AGG", "Prova.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(nuovo))
        CreaProgramma(nuovo, "nuovo")
        Dim porta As Integer = PortaLibera()
        ' The Server folder is the web root, so the URL path /AGG/Prova.exe maps to
        ' Server/AGG/Prova.exe created above.
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", "-m http.server --bind 127.0.0.1 " & porta & " --directory """ & Path.Combine(Application.StartupPath, "Server") & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            ' Polls up to 100 times at 100 ms, about 10 seconds, until a TCP connect succeeds, so
            ' the server listens before the updater downloads. If it never does, the loop simply
            ' ends and the test goes on.
            For i As Integer = 1 To 100
                Try
                    Using New Net.Sockets.TcpClient("127.0.0.1", porta)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Thread.Sleep(100)
                End Try
            Next
            ScriviTABAGG("http://127.0.0.1:" & porta & "/AGG/Prova.exe", "Prova")
            Aggiorna()
        Finally
            ' Done in Finally, so the Python server is stopped even when Aggiorna throws.
            server.Kill()
        End Try

        ' The program beside the updater must now be byte for byte the served one.
        Assert.AreEqual(File.ReadAllBytes(nuovo), File.ReadAllBytes(programma))
        Dim copie As String() = Directory.GetFiles(Path.Combine(Application.StartupPath, "OLD"), "Prova*.exe")
        ' Preparazione deleted OLD first, so exactly one Prova*.exe there is this run's backup,
        ' and it must hold the old bytes.
        Assert.AreEqual(1, copie.Length)
        Assert.AreEqual(vecchio, File.ReadAllBytes(copie(0)))
    End Sub

    ' Nothing listens on the port: the download fails and the program already there is started.
    <Test>
    Public Sub SenzaServerAvviaIlProgrammaPresente()
        Dim programma As String = Preparazione("vecchio")
        Dim vecchio As Byte() = File.ReadAllBytes(programma)
        ' PortaLibera has just released this port, so the download is refused.
        ScriviTABAGG("http://127.0.0.1:" & PortaLibera() & "/AGG/Prova.exe", "Prova")
        Aggiorna()

        Dim avviato As String = Path.Combine(Application.StartupPath, "avviato.txt")
        ' The started program is a separate process, so its avviato.txt is awaited for up to 300 ×
        ' 100 ms, about 30 seconds.
        For i As Integer = 1 To 300
            If File.Exists(avviato) Then Exit For
            Thread.Sleep(100)
        Next
        ' "vecchio" shows that the existing program ran, and the next check shows that it was left
        ' unchanged.
        Assert.AreEqual("vecchio", File.ReadAllText(avviato))
        Assert.AreEqual(vecchio, File.ReadAllBytes(programma))
    End Sub

    ' Starts the update as the button AGGIORNA does and waits for its BackgroundWorker.
    Private Shared Sub Aggiorna()
        Using form As New LorviTia.Form1()
            Solleva(form, "OnLoad")
            Chiama(form, "Button1_Click")
            ' The form's BackgroundWorker is read from its field and awaited, so the asserts see
            ' the finished download or start.
            AttendiLavoro(Casella(form, "BackgroundWorker1"), 600)
        End Using
    End Sub

    ' The program Prova.exe beside the updater, with no backup and no mark of a start yet.
    Private Shared Function Preparazione(ByVal testo As String) As String
        ' File.Delete does not throw when avviato.txt is absent, so a first run needs no check.
        If Directory.Exists(Path.Combine(Application.StartupPath, "OLD")) Then Directory.Delete(Path.Combine(Application.StartupPath, "OLD"), True)
        File.Delete(Path.Combine(Application.StartupPath, "avviato.txt"))
        CreaProgramma(Path.Combine(Application.StartupPath, "Prova.exe"), testo)
        Return Path.Combine(Application.StartupPath, "Prova.exe")
    End Function

    ' A small program such as the updater updates: when started it writes its text into avviato.txt.
    Private Shared Sub CreaProgramma(ByVal percorso As String, ByVal testo As String)
        Dim nome As New AssemblyName(Path.GetFileNameWithoutExtension(percorso))
        Dim programma As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(nome, AssemblyBuilderAccess.Save, Path.GetDirectoryName(percorso))
        Dim tipo As TypeBuilder = programma.DefineDynamicModule(nome.Name, Path.GetFileName(percorso)).DefineType("Programma")
        Dim main As MethodBuilder = tipo.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, Nothing, Type.EmptyTypes)
        Dim il As ILGenerator = main.GetILGenerator()
        ' The IL pushes the absolute path and the text, then calls File.WriteAllText(String,
        ' String), so the generated program writes into this folder from wherever it is started.
        il.Emit(OpCodes.Ldstr, Path.Combine(Application.StartupPath, "avviato.txt"))
        il.Emit(OpCodes.Ldstr, testo)
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", New Type() {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        tipo.CreateType()
        programma.SetEntryPoint(main, PEFileKinds.ConsoleApplication)
        File.Delete(percorso)
        programma.Save(Path.GetFileName(percorso))
    End Sub

    Private Shared Function PortaLibera() As Integer
        ' Port 0 lets the system pick a free port. The listener is stopped at once, so the port is
        ' left for the HTTP server, or left with nothing listening.
        Dim ascolto As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ascolto.Start()
        PortaLibera = CType(ascolto.LocalEndpoint, Net.IPEndPoint).Port
        ascolto.Stop()
    End Function

    ' TABAGG as the program creates it, with the row the updater reads (ID=0) and another one.
    Private Shared Sub ScriviTABAGG(ByVal url As String, ByVal nome As String)
        Dim percorso As String = Path.Combine(Application.StartupPath, "Database.mdb")
        ' Truncating to an empty file drops the rows of an earlier test before TABAGG is created
        ' again.
        File.WriteAllBytes(percorso, New Byte() {})
        Dim programma As Assembly = GetType(LorviTia.Form1).Assembly
        ' The connection and command types are looked up in the program's own assembly, so the
        ' table is written with the same classes the program reads it with. Open,
        ' Parameters.AddWithValue and ExecuteNonQuery are then called late-bound on Object.
        Dim cn As Object = Activator.CreateInstance(programma.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & percorso)
        cn.Open()
        ' Row 1 is inserted before row 0, so an updater that takes the first row it finds reads
        ' "Altro". The values fill the ? placeholders in order.
        For Each riga As String() In {New String() {"create table TABAGG (ID int primary key ,URL MEMO, Nome text(255))"},
                                      New String() {"INSERT INTO TABAGG (ID,URL,Nome) VALUES (1,?,?)", "http://127.0.0.1:9/Altro.exe", "Altro"},
                                      New String() {"INSERT INTO TABAGG (ID,URL,Nome) VALUES (0,?,?)", url, nome}}
            Dim cmd As Object = Activator.CreateInstance(programma.GetType("System.Data.OleDb.OleDbCommand"), riga(0), cn)
            For i As Integer = 1 To riga.Length - 1
                cmd.Parameters.AddWithValue("?", riga(i))
            Next
            cmd.ExecuteNonQuery()
        Next
        cn.Close()
    End Sub

End Class
