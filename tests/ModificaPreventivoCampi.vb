Imports System.IO
Imports NUnit.Framework

' Modifica Preventivo (Ordinazioni&Preventivi > Modifica) as its user works it: the day typed
' before the month, a row's unit of measure picked last, a row changed to quantity 0 with a
' discount, and the quote saved once the shop's quote data are gone. On the Access files and, for
' zModPreventivo, on MariaDB after the switch.
<TestFixture>
Public Class ModificaPreventivoCampi

    ' The day typed while the month list still asks for a month: no error, the day stays as typed.
    <Test>
    Public Sub GiornoPrimaDelMese()
        Giorno(False)
    End Sub

    <Test>
    Public Sub zGiornoPrimaDelMese()
        Giorno(True)
    End Sub

    Private Shared Sub Giorno(ByVal remota As Boolean)
        Prova(remota, False, Sub(preventivo)
                                 Casella(preventivo, "TextBox1").Text = "5"
                                 Assert.AreEqual("5", Casella(preventivo, "TextBox1").Text)
                             End Sub)
    End Sub

    ' 3 × 10,00 at 22% less 20,00, the unit of measure picked last: "Inserisci riga" is enabled,
    ' as the discount is within price times quantity.
    <Test>
    Public Sub UnitaSceltaPerUltima()
        Unita(False)
    End Sub

    <Test>
    Public Sub zUnitaSceltaPerUltima()
        Unita(True)
    End Sub

    Private Shared Sub Unita(ByVal remota As Boolean)
        Prova(remota, True, Sub(preventivo)
                                Dim aliquote As ComboBox = Casella(preventivo, "ComboBox3")
                                Casella(preventivo, "TextBox10").Text = "3"
                                Casella(preventivo, "TextBox11").Text = "Lenti"
                                Casella(preventivo, "TextBox12").Text = "10,00"
                                aliquote.SelectedIndex = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf("22")
                                Casella(preventivo, "TextBox14").Text = "20,00"
                                Scegli(preventivo, "ComboBox2", 0)
                                Assert.IsTrue(CType(Casella(preventivo, "Button5"), Button).Enabled)
                            End Sub)
    End Sub

    ' Row 0 (2 × 50,00 at 22%) changed to quantity 0 less 0,50: the row comes to -0,61 and the
    ' quote to 5,20 - 0,61 = 4,59, a number.
    <Test>
    Public Sub QuantitaZeroConSconto()
        Zero(False)
    End Sub

    <Test>
    Public Sub zQuantitaZeroConSconto()
        Zero(True)
    End Sub

    Private Shared Sub Zero(ByVal remota As Boolean)
        Prova(remota, True, Sub(preventivo)
                                Dim righe As DataGridView = Casella(preventivo, "DataGridView1")
                                righe.CurrentCell = righe.Rows(0).Cells(0)
                                Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
                                Casella(preventivo, "TextBox10").Text = "0"
                                Casella(preventivo, "TextBox14").Text = "0,50"
                                Clic(preventivo, "Button2")
                                Assert.AreEqual("4,59", CType(Casella(preventivo, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value.ToString())
                            End Sub)
    End Sub

    ' The shop's quote data deleted, then the quote saved: its heading keeps the shop's name.
    <Test>
    Public Sub IntestazioneSenzaDatiPreventivi()
        Intestazione(False)
    End Sub

    <Test>
    Public Sub zIntestazioneSenzaDatiPreventivi()
        Intestazione(True)
    End Sub

    Private Shared Sub Intestazione(ByVal remota As Boolean)
        Prova(remota, True, Sub(preventivo)
                                EseguiSu(remota, "DELETE FROM DatiPreventivi")
                                Clic(preventivo, "Button6")
                                Assert.AreEqual("Ottica Prova", LeggiSu(remota, "SELECT Nome FROM IntestazionePreventivi"))
                            End Sub)
    End Sub

    ' A quote to Rossi Anna of 2 Montatura at 50,00 and 22% and 1 Astuccio at 5,00 and 4% emitted
    ' (its printing declined), Modifica Preventivo opened on the first year of its list and, when
    ' aperto, on the first month, and prova run on it; the program closed, with nothing written in
    ' its Error.log.
    Private Shared Sub Prova(ByVal remota As Boolean, ByVal aperto As Boolean, ByVal prova As Action(Of Form))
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
            Scegli(nuovo, "ComboBox4", 0)
            Riga(nuovo, "2", "Montatura", "50,00", "22")
            Riga(nuovo, "1", "Astuccio", "5,00", "4")
            Casella(nuovo, "TextBox23").Text = "60"
            Clic(nuovo, "Button6")
            Premi(principale, "ToolStripMenuItem43")
            Dim preventivo As Form = Modulo(z & "ModPreventivo")
            Scegli(preventivo, "ComboBox1", 0)
            If aperto Then Scegli(preventivo, "ComboBox9", 0)
            prova(preventivo)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
