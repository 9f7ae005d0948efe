Imports System.IO
Imports NUnit.Framework

' The Sistema TS screens (Contabilità > Sistema TS), opened from their menu items by the logged-in
' administrator.
<TestFixture>
Public Class SistemaTS

    <Test>
    Public Sub DatiAttivitaSTSSalvaCredenzialiEOpzioni()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "DatiPropietarioToolStripMenuItem")
            Dim dati As Form = Modulo("SistemaTSdati")
            Dim valori As String() = {"RSSMRA80A01H501U", "01234567890", "120", "201", "654321", "UTENTE1", "Parola1", "1234567890"}
            For i As Integer = 0 To valori.Length - 1
                Casella(dati, "TextBox" & (i + 1)).Text = valori(i)
            Next
            CType(Casella(dati, "Button1"), Button).PerformClick() ' SALVA DATI
            CType(Casella(dati, "CheckBox12"), CheckBox).Checked = True ' AA (Altre Spese)
            CType(Casella(dati, "Button2"), Button).PerformClick() ' SALVA OPZIONI
            Attendi(Function() messaggi.Count >= 2)
            Assert.AreEqual({"Dati salvati.", "Opzioni Salvate."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("RSSMRA80A01H501U|01234567890|120|201|654321|UTENTE1|Parola1|1234567890",
                        Sqlite("Database.mdb", "SELECT CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode FROM SistemaTSdati"))
        Assert.AreEqual("1|1", Sqlite("Database.mdb", "SELECT OptAD,OptAA FROM SistemaTSOpzioni"))
    End Sub

End Class
