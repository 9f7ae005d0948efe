Imports NUnit.Framework

' Anagrafica Clienti: the card of the client whose row is selected opened from the register, by
' VISUALIZZA LA SCHEDA and by a double click on the row; the register gives way to the card with no
' error, on the Access file and on MariaDB with the z forms.
<TestFixture>
Public Class ClientiSchedaDalRegistro

    <Test>
    Public Sub AnagraficaClientiApreLaSchedaDellaRigaSelezionata()
        Scheda(False)
    End Sub

    <Test>
    Public Sub AnagraficaClientiSuMySqlApreLaSchedaDellaRigaSelezionata()
        Scheda(True)
    End Sub

    ' An error that a handler throws while the forms work their messages is recorded (the program
    ' would show it in the unhandled-exception dialog) and fails the test.
    Private Shared Sub Scheda(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim errori As New List(Of String)
        Dim registra As Threading.ThreadExceptionEventHandler = Sub(o, e) errori.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, registra
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            For Each apri As Action(Of Form, DataGridView) In {
                    Sub(registro, griglia) Clic(registro, "Button5"),
                    Sub(registro, griglia) Solleva(griglia, "OnCellDoubleClick", New DataGridViewCellEventArgs(2, 0))}
                Premi(principale, "ClientiToolStripMenuItem1")
                Dim registro As Form = Modulo(z & "AnagraficaClienti")
                Attendi(Function() registro.Visible)
                ' The client's row clicked, then selected whole with Shift+Space.
                Dim griglia As DataGridView = Casella(registro, "DataGridView1")
                griglia.CurrentCell = griglia.Item(2, 0)
                Solleva(griglia, "ProcessDataGridViewKey", New KeyEventArgs(Keys.Shift Or Keys.Space))
                Assert.AreEqual(1, griglia.SelectedRows.Count)
                apri(registro, griglia)
                Dim scheda As Form = Modulo(z & "SchedaCliente")
                Attendi(Function() scheda.Visible)
                Assert.IsEmpty(errori, String.Join(vbLf, errori))
                Assert.IsTrue(registro.IsDisposed)
                Assert.AreEqual("Rossi Maria", Casella(scheda, "TextBox1").Text & " " & Casella(scheda, "TextBox2").Text)
                scheda.Close()
            Next
        Finally
            Esci(principale)
            RemoveHandler Application.ThreadException, registra
        End Try
    End Sub

End Class
