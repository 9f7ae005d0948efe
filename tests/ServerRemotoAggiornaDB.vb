Imports NUnit.Framework

' Opzioni > Server Remoto, MODIFICA, on a remote database of an older version, which the upgrade
' that MODIFICA runs brings up to date.
<TestFixture>
Public Class ServerRemotoAggiornaDB

    ' Materiale holds two rows of one Merce and has no MerceDistinct column yet: the newer row of the
    ' two is kept and the column added.
    <Test>
    Public Sub ServerRemotoModificaTieneLaRigaPiuNuovaDellaMerce()
        Modifica("ALTER TABLE Materiale DROP COLUMN MerceDistinct;" &
                 "INSERT INTO Materiale (Nome,Merce) VALUES ('Vecchia',5),('Nuova',5)",
                 "Nuova|0", "SELECT Nome,count(MerceDistinct) FROM Materiale GROUP BY Nome")
    End Sub

    ' The e-invoice numbering table DocFtPA is missing: it is made, empty.
    <Test>
    Public Sub ServerRemotoModificaCreaDocFtPA()
        Modifica("DROP TABLE DocFtPA", "0", "SELECT count(*) FROM DocFtPA")
    End Sub

    Private Shared Sub Modifica(ByVal prima As String, ByVal atteso As String, ByVal dopo As String)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            MySqlEsegui(prima)
            Dim remoto As Form = Apri("ServerRemoto")
            Solleva(Casella(remoto, "Button4"), "OnClick")
            remoto.Close()
            Assert.AreEqual(atteso, MySqlLeggi(dopo))
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
