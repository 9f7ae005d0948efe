Imports System.IO
Imports NUnit.Framework

' Documents to a client or supplier typed by hand in the boxes, not picked from the list, made on a
' form that has already emitted one document to a name of its list: EMETTI with the typed name and,
' where the form has it, IMMEDIATA. Each document is read back whole (its client row and its rows),
' on the Access files and, for the z twins, on MariaDB after the switch through ServerRemoto.
<TestFixture>
Public Class DocumentiDigitati

    <Test>
    Public Sub OrdinazioniAFornitoriScrittiAMano()
        Ordinazioni(False)
    End Sub

    <Test>
    Public Sub zOrdinazioniAFornitoriScrittiAMano()
        Ordinazioni(True)
    End Sub

    ' The typed suppliers' orders are listed, Revisiona and Cancella open them, and Revisiona saves one.
    Private Shared Sub Ordinazioni(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emetti(principale, "NuovaOrdinazioneToolStripMenuItem", If(remota, "zInsOrdinazione", "InsOrdinazione"), True)
                          Premi(principale, "ToolStripMenuItem60")
                          Assert.AreEqual(3, CType(Casella(Modulo(If(remota, "zVisualOrdinazione", "VisualOrdinazione")), "DataGridView4"), DataGridView).RowCount)
                          For Each voce As String() In {New String() {"ToolStripMenuItem58", "RevOrdinazione"}, New String() {"ToolStripMenuItem59", "DelOrdinazione"}}
                              Premi(principale, voce(0))
                              Dim documento As Form = Modulo(If(remota, "z", "") & voce(1))
                              Scegli(documento, "ComboBox1", 0)
                              Scegli(documento, "ComboBox9", 0)
                              For numero As Integer = 0 To 2
                                  Scegli(documento, "ComboBox7", numero)
                                  Assert.AreEqual({"Bianchi", "", "Gialli"}(numero), Casella(documento, "TextBox19").Text)
                              Next
                              If voce(1) = "RevOrdinazione" Then
                                  Scegli(documento, "ComboBox7", 1)
                                  CType(Casella(documento, "Button6"), Button).PerformClick() ' MODIFICA, the typed supplier's order saved
                              End If
                          Next
                      End Sub)
        Letti(remota, "Ordinazione", "Ordinazioni")
    End Sub

    <Test>
    Public Sub PreventiviAClientiScrittiAMano()
        Preventivi(False)
    End Sub

    <Test>
    Public Sub zPreventiviAClientiScrittiAMano()
        Preventivi(True)
    End Sub

    Private Shared Sub Preventivi(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi) Emetti(principale, "ToolStripMenuItem42", If(remota, "zInsPreventivo", "InsPreventivo"), True))
        Letti(remota, "Preventivo", "Preventivi")
    End Sub

    <Test>
    Public Sub FattureAClientiScrittiAMano()
        Fatture(False)
    End Sub

    <Test>
    Public Sub zFattureAClientiScrittiAMano()
        Fatture(True)
    End Sub

    Private Shared Sub Fatture(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi) Emetti(principale, "ToolStripMenuItem11", If(remota, "zInsFattura", "InsFattura"), True))
        Letti(remota, "Fattura", "Fatture")
    End Sub

    <Test>
    Public Sub RicevuteAClientiScrittiAMano()
        Ricevute(False)
    End Sub

    <Test>
    Public Sub zRicevuteAClientiScrittiAMano()
        Ricevute(True)
    End Sub

    Private Shared Sub Ricevute(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi) Emetti(principale, "ToolStripMenuItem18", If(remota, "zInsRicevutaFiscale", "InsRicevutaFiscale"), True))
        Letti(remota, "RicevutaFiscale", "RicevuteFiscali")
    End Sub

    ' A DDT has no IMMEDIATA: the typed supplier's note is emitted with EMETTI.
    <Test>
    Public Sub DDTAFornitoriScrittiAMano()
        DDT(False)
    End Sub

    <Test>
    Public Sub zDDTAFornitoriScrittiAMano()
        DDT(True)
    End Sub

    Private Shared Sub DDT(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi) Emetti(principale, "EmettiToolStripMenuItem", If(remota, "zInsDDT", "InsDDT"), False))
        Letti(remota, "DDT", "DDT", False)
    End Sub

    ' The documents of the form that the menu item voce opens: one to the second name of its list
    ' (Bianchi, a supplier, or Rossi, a client) with a row Montatura, then, on the same form, one to
    ' Occhi Spa typed in the boxes with a row Lenti (EMETTI), and, where immediata, one to Gialli
    ' Marco typed, with a fiscal code, and a row Astuccio (IMMEDIATA).
    Private Shared Sub Emetti(ByVal principale As Form, ByVal voce As String, ByVal nome As String, ByVal immediata As Boolean)
        Premi(principale, voce)
        Dim documento As Form = Modulo(nome)
        Scegli(documento, "ComboBox1", 1)
        Riga(documento, "Montatura")
        Clic(documento, "Button6")
        Casella(documento, "TextBox20").Text = "Occhi Spa"
        Riga(documento, "Lenti")
        Clic(documento, "Button6")
        If immediata Then
            Casella(documento, "TextBox19").Text = "Gialli"
            Casella(documento, "TextBox21").Text = "Marco"
            Casella(documento, "TextBox9").Text = "GLLMRC"
            Riga(documento, "Astuccio")
            Clic(documento, "Button2")
        End If
    End Sub

    ' The documents of Emetti read back: each number with its client or supplier and its row.
    Private Shared Sub Letti(ByVal remota As Boolean, ByVal tipo As String, ByVal tabella As String, Optional ByVal immediata As Boolean = True)
        Assert.AreEqual("1|Montatura" & vbLf & "2|Lenti" & If(immediata, vbLf & "3|Astuccio", ""), LeggiSu(remota, "SELECT d.Numero,r.Descrizione FROM " & tabella & " d JOIN Contenuto" & tipo & " r ON r.Fattura=d.ID ORDER BY d.Numero"))
        Dim clienti As String = LeggiSu(remota, "SELECT d.Numero,c.RagSociale,c.Cognome FROM " & tabella & " d JOIN Cliente" & tipo & " c ON c.Fattura=d.ID ORDER BY d.Numero")
        StringAssert.StartsWith("1|", clienti)
        StringAssert.EndsWith(vbLf & "2|Occhi Spa|" & If(immediata, vbLf & "3||Gialli", ""), clienti)
    End Sub

    ' The program started and logged in, switched to MariaDB where remota, with two suppliers, two
    ' clients, a unit, a payment and the shop's header of each document; lavoro done on it, every
    ' question answered No, the program closed; no error is shown or logged meanwhile.
    Private Shared Sub Prova(ByVal remota As Boolean, ByVal lavoro As Action(Of Form, List(Of String)))
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome) VALUES ('Lenti Srl','Bianchi','Mario'),('','Verdi','Luigi');" &
                     "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Neri','Paolo'),('','Rossi','Anna');" &
                     "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
                     String.Concat({"DatiDDT", "DatiPreventivi", "DatiOrdinazione", "DatiFatture"}.Select(Function(t) "INSERT INTO " & t & " (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');")))
            messaggi.Clear()
            lavoro(principale, messaggi)
            Assert.IsEmpty(messaggi.Where(Function(m) m.StartsWith("Unexpected")), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The first payment picked, then one row typed (1 descrizione at 10,00 and 22% where the form
    ' shows the VAT, no discount) with the first unit, then "Inserisci riga".
    Private Shared Sub Riga(ByVal form As Form, ByVal descrizione As String)
        Scegli(form, "ComboBox4", 0)
        Programma.Riga(form, "1", descrizione, "10,00", "22")
    End Sub

End Class
