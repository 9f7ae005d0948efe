Imports System.IO
Imports NUnit.Framework

' Opzioni > Opzioni Documenti > Aliquote Iva (AliquoteIva), opened from its menu item on the Access
' files and then on MariaDB after the switch made through ServerRemoto's own code: the four rates
' saved, offered at once by a new invoice (Fatture > Emesse), and shown again when the form reopens.
<TestFixture>
Public Class AliquoteIva

    Private Const DatiSocietari As String = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');"

    <Test>
    Public Sub AliquoteIvaSalvaLeAliquoteCheLaNuovaFatturaOffre()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            For Each remoto As Boolean In {False, True}
                If remoto Then PassaAMySql(principale)
                EseguiSu(remoto, DatiSocietari)
                messaggi.Clear()
                For Each attese As String In {"0|4|10|22", "0|5|10|22"}
                    Dim form As Form = Aliquote(principale)
                    Dim valori As String() = attese.Split("|"c)
                    For i As Integer = 0 To 3
                        Casella(form, "TextBox" & (i + 1)).Text = valori(i)
                    Next
                    Clic(form, "Button1")
                    Attendi(Function() Not form.Visible)
                    Premi(principale, "ToolStripMenuItem11")
                    Dim fattura As Form = Modulo(If(remoto, "zInsFattura", "InsFattura"))
                    Attendi(Function() fattura.Visible)
                    Dim lista As ComboBox = Casella(fattura, "ComboBox3")
                    Assert.AreEqual(attese, String.Join("|", lista.Items.Cast(Of Object)), If(remoto, "MariaDB", "Access"))
                    fattura.Close()
                Next
                Assert.AreEqual("0|5|10|22", LeggiSu(remoto, "SELECT IVA1,IVA2,IVA3,IVA4 FROM OpzioniIva WHERE ID=0"))
                Assert.AreEqual("2", LeggiSu(remoto, "SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Modificate le aliquote Iva:%' AND Utente='Mario'"))
                Dim riaperto As Form = Aliquote(principale)
                Assert.AreEqual("0|5|10|22", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(n) Casella(riaperto, n).Text)))
                riaperto.Close()
                Assert.AreEqual({"Le aliquote Iva sono state salvate.", "Le aliquote Iva sono state salvate."}, messaggi.ToArray())
            Next
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The form opened from Opzioni > Opzioni Documenti > Aliquote Iva.
    Private Shared Function Aliquote(ByVal principale As Form) As Form
        Premi(principale, "ToolStripMenuItem33")
        Dim form As Form = Modulo("AliquoteIva")
        Attendi(Function() form.Visible)
        Return form
    End Function

End Class
