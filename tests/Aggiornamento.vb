Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

' The updater reads the program it updates from TABAGG (ID=0) in the Database.mdb beside it.
' The runner is started from the test output folder, so Application.StartupPath is that folder.
<TestFixture>
Public Class Aggiornamento

    <TestCase("http://127.0.0.1:9/AGG/CyraTro.exe", "CyraTro")>
    <TestCase("http://127.0.0.1:9/Ottica/Standard.exe", "Standard")>
    Public Sub Form1LeggeIlProgrammaDaTABAGG(ByVal url As String, ByVal nome As String)
        Dim percorso As String = Path.Combine(Application.StartupPath, "Database.mdb")
        File.WriteAllBytes(percorso, New Byte() {})
        Dim programma As Assembly = GetType(LorviTia.Form1).Assembly
        Dim cn As Object = Activator.CreateInstance(programma.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & percorso)
        cn.Open()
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

        Using form As New LorviTia.Form1()
            GetType(Form).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {EventArgs.Empty})
            Assert.AreEqual(nome, GetType(LorviTia.Form1).GetField("nomefile", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form))
        End Using
    End Sub

End Class
