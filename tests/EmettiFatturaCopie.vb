Imports NUnit.Framework

' Emetti Fattura on a newly opened form, with no preview looked at first: EMETTI, the two copies
' asked for and printed on the printer stand-in. Each copy is one page "1/1" with the row and the
' totals, on the Access files and, for the z twin, on MariaDB.
<TestFixture>
Public Class EmettiFatturaCopie

    <Test>
    Public Sub InsFatturaPrimaCopiaUnaPagina()
        PrimaCopia(False)
    End Sub

    <Test>
    Public Sub zInsFatturaPrimaCopiaUnaPagina()
        PrimaCopia(True)
    End Sub

    Private Shared Sub PrimaCopia(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
                     "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Verdi','Anna','VRDNNA');" &
                     "INSERT INTO Pagamento (Nome) VALUES ('Contanti');INSERT INTO Misura (Nome) VALUES ('pz');")
            Premi(principale, "ToolStripMenuItem11")
            Dim form As Form = Modulo(If(remota, "zInsFattura", "InsFattura"))
            Attendi(Function() form.Visible)
            Scegli(form, "ComboBox1", 0)
            Riga(form, "2", "Montatura", "50", "22")
            Scegli(form, "ComboBox4", 0)
            pdf = StampaPdf(Sub() Clic(form, "Button6"), 2) ' EMETTI
            Assert.Contains("Fattura emessa", messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(2, pdf.Length)
        For Each copia As String In pdf
            Dim testo As String = TestoPdf(copia)
            Assert.AreEqual(1, testo.TrimEnd().Split(ControlChars.FormFeed).Length, testo)
            StringAssert.IsMatch(" 1/1 ", testo)
            StringAssert.IsMatch("Montatura .* 50,00 .* 100,00", testo)
            StringAssert.IsMatch("122,00", testo)
        Next
    End Sub

End Class
