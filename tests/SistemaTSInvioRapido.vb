Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

' Inoltro Scontrino STS (SistemaTSRapido), opened from its menu item by the logged-in administrator.
<TestFixture>
Public Class SistemaTSInvioRapido

    ' Two goods scanned by their barcodes and added, the first with its Materiale row, the second
    ' without one, then the sale saved as INVIA saves it: each row keeps its own goods, internal code
    ' and VAT, and goods with no Materiale row are saved with 00000 and 0.
    <Test>
    Public Sub MerciDiverseSalvateOgnunaConLaSuaMerce()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES ('VRDGPP70C15F205N','01234567890','120','201','654321','UTENTE1','Parola1','1234567890')")
            Sqlite("Database.mdb", "INSERT INTO Merce (CODBAR,Campo1,Campo7) VALUES ('4006381333931','Occhiali da sole',120),('9780201379624','Liquido',8)")
            Sqlite("Database.mdb", "INSERT INTO Materiale (Nome,CodInterno,Merce,IVAconsigliata) VALUES ('Occhiali','OC1',1,'22')")
            Premi(principale, "InvioRapidoToolStripMenuItem")
            Dim rapido As Form = Modulo("SistemaTSRapido")
            Attendi(Function() rapido.Visible)
            For Each codice As String In {"4006381333931", "9780201379624"}
                Casella(rapido, "TextBox1").Text = codice
                CType(Casella(rapido, "Button1"), Button).PerformClick() ' AGGIUNGI
            Next
            Casella(rapido, "TextBox20").Text = "RSSMRA80A01H501U"
            Casella(rapido, "TextBox23").Text = "15"
            Casella(rapido, "TextBox21").Text = "2"
            rapido.GetType().GetMethod("SalvaVendita", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(rapido, Nothing)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1|Occhiali da sole|OC1|22" & vbLf & "2|Liquido|00000|0",
                        Sqlite("Database.mdb", "SELECT IDMerce,trim(Descrizione),CodiceInterno,IVA FROM StoricoListaVendite ORDER BY ID"))
    End Sub

    ' No owner data yet, and the question whether to enter them answered No: the form closes, and no
    ' error is shown or logged after the question.
    <Test>
    Public Sub SenzaDatiDelProprietarioSiChiudeSenzaErrori()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            Premi(principale, "InvioRapidoToolStripMenuItem")
            Attendi(Function() messaggi.Count > 0)
            Assert.AreEqual("Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS." & vbNewLine & "Si vuole inserirli adesso?", messaggi.Last(), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")))
    End Sub

End Class
