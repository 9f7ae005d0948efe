Imports System.IO
Imports NUnit.Framework

' Modifica DDT (Contabilità > DDT > Modifica), "Modifica riga": a row of the DDT changed, then
' another; the VAT row and Tot.DDT show the rows as they now are. On the Access files and, for
' zModDDT, on MariaDB after the switch.
<TestFixture>
Public Class ModificaDDTTotali

    <Test>
    Public Sub ModificaRigaRifaITotali()
        Totali(False)
    End Sub

    <Test>
    Public Sub zModificaRigaRifaITotali()
        Totali(True)
    End Sub

    ' A DDT of 2 × 150,00 and 1 × 100,00 emitted (Emetti), opened in Modifica (the first year,
    ' month and number of its lists); row 0 made 1 × 175,00, then row 1 made 2 × 100,00.
    Private Shared Sub Totali(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome) VALUES ('Lenti Srl','Bianchi','Mario');" &
                     "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
                     "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','')")
            Premi(principale, "EmettiToolStripMenuItem")
            Dim nuovo As Form = Modulo(If(remota, "zInsDDT", "InsDDT"))
            Scegli(nuovo, "ComboBox1", 0)
            Scegli(nuovo, "ComboBox4", 0)
            Riga(nuovo, "2", "Montatura", "150,00", "0")
            Riga(nuovo, "1", "Astuccio", "100,00", "0")
            Casella(nuovo, "TextBox23").Text = "Riparazione"
            Clic(nuovo, "Button6")
            Premi(principale, "ModificaToolStripMenuItem")
            Dim ddt As Form = Modulo(If(remota, "zModDDT", "ModDDT"))
            Scegli(ddt, "ComboBox1", 0)
            Scegli(ddt, "ComboBox9", 0)
            Assert.AreEqual(400, Totale(ddt))
            Cambia(ddt, 0, "1", "175,00")
            Assert.AreEqual(275, Totale(ddt))
            Cambia(ddt, 1, "2", "100,00")
            Assert.AreEqual(375, Totale(ddt))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The row riga clicked, its quantity and unit price typed, then "Modifica riga" (Button2).
    Private Shared Sub Cambia(ByVal ddt As Form, ByVal riga As Integer, ByVal quantita As String, ByVal prezzo As String)
        Dim righe As DataGridView = Casella(ddt, "DataGridView1")
        righe.CurrentCell = righe.Rows(riga).Cells(0)
        Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(0, riga))
        Casella(ddt, "TextBox10").Text = quantita
        Casella(ddt, "TextBox12").Text = prezzo
        Clic(ddt, "Button2")
    End Sub

    ' Tot.DDT, once the VAT row (the first, Esente) shows the same amount as taxable and as total.
    Private Shared Function Totale(ByVal ddt As Form) As Double
        Dim iva As DataGridViewRow = CType(Casella(ddt, "DataGridView2"), DataGridView).Rows(0)
        Dim tot As Double = CDbl(CType(Casella(ddt, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value)
        Assert.AreEqual({tot, tot}, {CDbl(iva.Cells(0).Value), CDbl(iva.Cells(3).Value)})
        Return tot
    End Function

End Class
