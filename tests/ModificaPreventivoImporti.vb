Imports System.IO
Imports NUnit.Framework

' Modifica Preventivo (Ordinazioni&Preventivi > Modifica): rows of the quote changed ("Modifica
' riga") and added ("Inserisci riga") with the discount and price as a user types them. On the
' Access files and, for zModPreventivo, on MariaDB after the switch.
<TestFixture>
Public Class ModificaPreventivoImporti

    ' A discount of 0,50 on 2 units counts once: row 0 (2 × 50,00 at 22%) comes to
    ' (100 - 0,50) + 22% = 121,39, a new row of 2 × 10,00 at 22% to 23,79, the quote to 150,38.
    <Test>
    Public Sub ScontoSottoLUnitaContatoUnaVolta()
        Sconto(False)
    End Sub

    <Test>
    Public Sub zScontoSottoLUnitaContatoUnaVolta()
        Sconto(True)
    End Sub

    Private Shared Sub Sconto(ByVal remota As Boolean)
        Prova(remota, Sub(preventivo)
                          Cambia(preventivo, 0, "50,00", "0,50")
                          Assert.AreEqual("121,39", Cella(preventivo, 0))
                          Riga(preventivo, "2", "Lenti", "10,00", "22", "0,50")
                          Assert.AreEqual("23,79", Cella(preventivo, 2))
                          Assert.AreEqual("150,38", CType(Casella(preventivo, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value)
                      End Sub)
    End Sub

    ' A price with decimals and a discount typed as 0, with no comma: a new row of 1 × 12,50 at
    ' 22% comes to 15,25 and row 0 made 2 × 12,50 to 30,50, with no error.
    <Test>
    Public Sub PrezzoConDecimaliEScontoZeroSenzaVirgola()
        ScontoZero(False)
    End Sub

    <Test>
    Public Sub zPrezzoConDecimaliEScontoZeroSenzaVirgola()
        ScontoZero(True)
    End Sub

    Private Shared Sub ScontoZero(ByVal remota As Boolean)
        Prova(remota, Sub(preventivo)
                          Riga(preventivo, "1", "Lenti", "12,50", "22", "0")
                          Assert.AreEqual("15,25", Cella(preventivo, 2))
                          Cambia(preventivo, 0, "12,50", "0")
                          Assert.AreEqual("30,50", Cella(preventivo, 0))
                      End Sub)
    End Sub

    ' "Inserisci riga" for 4 × 2,50 less 9,00: enabled when the rate is picked last, as when the
    ' quantity is typed last; a discount pasted as text that is no number leaves it disabled.
    <Test>
    Public Sub InserisciRigaSecondoQuantitaEScontoNumerico()
        Limite(False)
    End Sub

    <Test>
    Public Sub zInserisciRigaSecondoQuantitaEScontoNumerico()
        Limite(True)
    End Sub

    Private Shared Sub Limite(ByVal remota As Boolean)
        Prova(remota, Sub(preventivo)
                          Dim aliquote As ComboBox = Casella(preventivo, "ComboBox3")
                          Dim inserisci As Button = Casella(preventivo, "Button5")
                          aliquote.SelectedIndex = -1
                          Scegli(preventivo, "ComboBox2", 0)
                          Casella(preventivo, "TextBox10").Text = "4"
                          Casella(preventivo, "TextBox11").Text = "Lenti"
                          Casella(preventivo, "TextBox12").Text = "2,50"
                          Casella(preventivo, "TextBox14").Text = "9,00"
                          Assert.IsFalse(inserisci.Enabled)
                          aliquote.SelectedIndex = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf("22")
                          Assert.IsTrue(inserisci.Enabled)
                          Casella(preventivo, "TextBox14").Text = "nove"
                          Assert.IsFalse(inserisci.Enabled)
                      End Sub)
    End Sub

    ' A quote to Rossi Anna of 2 Montatura at 50,00 and 22% and 1 Astuccio at 5,00 and 4% emitted
    ' (its printing declined), opened in Modifica Preventivo on the first year and month of its
    ' lists, and prova run on it; the program closed, with nothing written in its Error.log.
    Private Shared Sub Prova(ByVal remota As Boolean, ByVal prova As Action(Of Form))
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Anna'),('','Neri','Paolo');" &
                     "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
                     "INSERT INTO DatiPreventivi (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','')")
            Premi(principale, "ToolStripMenuItem42")
            Dim nuovo As Form = Modulo(z & "InsPreventivo")
            Scegli(nuovo, "ComboBox1", 1)
            Assert.AreEqual("Rossi", Casella(nuovo, "TextBox19").Text)
            Scegli(nuovo, "ComboBox4", 0)
            Riga(nuovo, "2", "Montatura", "50,00", "22")
            Riga(nuovo, "1", "Astuccio", "5,00", "4")
            Casella(nuovo, "TextBox23").Text = "60"
            Clic(nuovo, "Button6")
            Premi(principale, "ToolStripMenuItem43")
            Dim preventivo As Form = Modulo(z & "ModPreventivo")
            Scegli(preventivo, "ComboBox1", 0)
            Scegli(preventivo, "ComboBox9", 0)
            Assert.AreEqual(2, CType(Casella(preventivo, "DataGridView1"), DataGridView).RowCount)
            prova(preventivo)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The row riga clicked, its unit price and discount typed, then "Modifica riga" (Button2).
    Private Shared Sub Cambia(ByVal preventivo As Form, ByVal riga As Integer, ByVal prezzo As String, ByVal sconto As String)
        Dim righe As DataGridView = Casella(preventivo, "DataGridView1")
        righe.CurrentCell = righe.Rows(riga).Cells(0)
        Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(0, riga))
        Casella(preventivo, "TextBox12").Text = prezzo
        Casella(preventivo, "TextBox14").Text = sconto
        Clic(preventivo, "Button2")
    End Sub

    ' The total with VAT (cell 8) of the row riga, as the grid shows it.
    Private Shared Function Cella(ByVal preventivo As Form, ByVal riga As Integer) As String
        Return CType(Casella(preventivo, "DataGridView1"), DataGridView).Rows(riga).Cells(8).Value.ToString()
    End Function

End Class
