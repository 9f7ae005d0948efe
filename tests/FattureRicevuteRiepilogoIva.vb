' Registers a received invoice through the insertion form and checks its figures in the
' received-invoice list, once on the local files and once on MariaDB. Riepilogo seeds the company,
' supplier, payment and unit rows, fills two invoice rows and emits the invoice. It then opens the
' list, clicks its first invoice and joins cells from the rows, VAT and totals grids into one
' string. The two tests share nothing: each logs in and exits on its own.
Imports NUnit.Framework

' Lista Fatture Ricevute, on the Access files and, for its z twin, on MariaDB: a received invoice
' registered through Registra Fattura, then shown from the list.
<TestFixture>
Public Class FattureRicevuteRiepilogoIva

    ' 10 × 60,00 at 22 % less 30,00 and 4 × 25,00 at 4 %: the rows' totals, the 22 % and 4 % rows of
    ' the VAT summary and the invoice's total.
    <Test>
    Public Sub ListaFattureRicevuteRiepilogoIva()
        Riepilogo(False)
    End Sub

    <Test>
    Public Sub ListaFattureRicevuteRiepilogoIvaSuMySql()
        Riepilogo(True)
    End Sub

    Private Shared Sub Riepilogo(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            ' The switch comes before the seed inserts, so EseguiSu writes to the same database
            ' the z forms then read.
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
                     "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,Piva) VALUES ('Lenti Srl','','','01111111111');" &
                     "INSERT INTO Pagamento (Nome) VALUES ('Contanti');INSERT INTO Misura (Nome) VALUES ('pz');")
            Premi(principale, "ToolStripMenuItem12")
            Dim registra As Form = Modulo(If(remota, "zInsFatturaR", "InsFatturaR"))
            Attendi(Function() registra.Visible)
            Scegli(registra, "ComboBox1", 0)
            Scegli(registra, "ComboBox2", 0)
            Casella(registra, "TextBox10").Text = "10"
            Casella(registra, "TextBox11").Text = "Lenti"
            Casella(registra, "TextBox12").Text = "60"
            ' The rate is picked by its text "22", so the item's position in the combo box does
            ' not matter.
            Scegli(registra, "ComboBox3", CType(Casella(registra, "ComboBox3"), ComboBox).Items.IndexOf("22"))
            Casella(registra, "TextBox14").Text = "30"
            Clic(registra, "Button5")
            Riga(registra, "4", "Astuccio", "25", "4")
            Scegli(registra, "ComboBox4", 0)
            Clic(registra, "Button6") ' EMETTI FATTURA
            Assert.Contains("Fattura registrata", messaggi)
            Premi(principale, "ToolStripMenuItem16")
            Dim lista As Form = Modulo(If(remota, "zVisualFatturaR", "VisualFatturaR"))
            Attendi(Function() lista.Visible)
            Dim fatture As DataGridView = Casella(lista, "DataGridView4")
            fatture.CurrentCell = fatture.Rows(0).Cells(0)
            Solleva(fatture, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
            Dim righe As DataGridView = Casella(lista, "DataGridView1")
            Dim iva As DataGridView = Casella(lista, "DataGridView2")
            Dim totali As DataGridView = Casella(lista, "DataGridView3")
            Dim voci As New List(Of Object) From {righe.Rows(0).Cells(8).Value, righe.Rows(1).Cells(8).Value}
            ' VAT rows 3 and 1 are read in this order so the 22 % line comes before the 4 % line
            ' in the joined string.
            For Each r As Integer In {3, 1}
                voci.AddRange(iva.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
            Next
            voci.Add(totali.Rows(0).Cells(1).Value)
            ' Worked: 10 × 60,00 = 600,00, less 30,00 gives 570,00, plus 22 % gives 695,40; 4 ×
            ' 25,00 = 100,00, plus 4 % gives 104,00; 695,40 + 104,00 = 799,40.
            Assert.AreEqual("695,40|104,00|600,00|22%|30,00|695,40|100,00|4%|0,00|104,00|799,40", String.Join("|", voci))
        Finally
            ' Inside Finally, so the program closes even when an assertion above fails.
            Esci(principale)
        End Try
    End Sub

End Class
