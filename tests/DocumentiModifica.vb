Imports System.IO
Imports NUnit.Framework

' The modify and delete forms of the delivery notes, quotes and orders (Contabilità > DDT,
' Ordinazioni&Preventivi), opened from their menu items with the administrator logged in: the year
' and month picked, as the user picks them, select number 1, whose document they show, and the
' modify form saves it whole. On the Access files and, for the z twins, on MariaDB after the switch.
<TestFixture>
Public Class DocumentiModifica

    <Test>
    Public Sub ModificaDDTMostraESalvaIlNumeroScelto()
        Rivedi(False, "DDT", "EmettiToolStripMenuItem", "ModificaToolStripMenuItem", "ModDDT", "CancellaToolStripMenuItem", "Bianchi|Mario", "DDT modificato")
    End Sub

    <Test>
    Public Sub zModificaDDTMostraESalvaIlNumeroScelto()
        Rivedi(True, "DDT", "EmettiToolStripMenuItem", "ModificaToolStripMenuItem", "ModDDT", "CancellaToolStripMenuItem", "Bianchi|Mario", "DDT modificato")
    End Sub

    <Test>
    Public Sub ModificaPreventivoMostraESalvaIlNumeroScelto()
        Rivedi(False, "Preventivo", "ToolStripMenuItem42", "ToolStripMenuItem43", "ModPreventivo", "ToolStripMenuItem44", "Rossi|Anna", "Preventivo modificato")
    End Sub

    <Test>
    Public Sub zModificaPreventivoMostraESalvaIlNumeroScelto()
        Rivedi(True, "Preventivo", "ToolStripMenuItem42", "ToolStripMenuItem43", "ModPreventivo", "ToolStripMenuItem44", "Rossi|Anna", "Preventivo modificato")
    End Sub

    <Test>
    Public Sub RevisionaOrdinazioneMostraESalvaIlNumeroScelto()
        Rivedi(False, "Ordinazione", "NuovaOrdinazioneToolStripMenuItem", "ToolStripMenuItem58", "RevOrdinazione", "ToolStripMenuItem59", "Bianchi|Mario", "Ordinazione modificata")
    End Sub

    <Test>
    Public Sub zRevisionaOrdinazioneMostraESalvaIlNumeroScelto()
        Rivedi(True, "Ordinazione", "NuovaOrdinazioneToolStripMenuItem", "ToolStripMenuItem58", "RevOrdinazione", "ToolStripMenuItem59", "Bianchi|Mario", "Ordinazione modificata")
    End Sub

    ' A document of the kind tipo emitted from the menu item emetti (Ins form; the second name of the
    ' list, whose surname and first name are cliente, two rows), then picked by year and month in the
    ' form nome of the menu item modifica: number 1 shows its client and rows, and SALVA keeps them
    ' in the database (after the notice that the data shown are saved); the Del form of the menu item cancella, picked the same way, shows them too.
    ' The z twins where remota.
    Private Shared Sub Rivedi(ByVal remota As Boolean, ByVal tipo As String, ByVal emetti As String, ByVal modifica As String, ByVal nome As String, ByVal cancella As String, ByVal cliente As String, ByVal salvato As String)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            If remota Then PassaAMySql(principale)
            Anagrafiche(remota)
            Premi(principale, emetti)
            Compila(Modulo(z & "Ins" & tipo), tipo)
            messaggi.Clear()
            Premi(principale, modifica)
            Clic(Mese(Modulo(z & nome), cliente), "Button6")
            Assert.AreEqual(salvato, messaggi.Last(), String.Join(" / ", messaggi))
            Premi(principale, cancella)
            Mese(Modulo(z & "Del" & tipo), cliente)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(cliente, LeggiSu(remota, "SELECT Cognome,Nome FROM Cliente" & tipo))
        Assert.AreEqual("Montatura|2" & vbLf & "Astuccio|1", LeggiSu(remota, "SELECT Descrizione,Quantità FROM Contenuto" & tipo & " ORDER BY ID"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The first year and month of the form's lists picked: number 1 comes selected, and the form
    ' shows its client (surname and first name as cliente), its two rows and the four VAT rows it
    ' made on opening.
    Private Shared Function Mese(ByVal documento As Form, ByVal cliente As String) As Form
        Scegli(documento, "ComboBox1", 0)
        Scegli(documento, "ComboBox9", 0)
        Assert.AreEqual("1", CType(Casella(documento, "ComboBox7"), ComboBox).Text)
        Assert.AreEqual(cliente.Split("|"c)(0), Casella(documento, "TextBox19").Text)
        Assert.AreEqual(2, CType(Casella(documento, "DataGridView1"), DataGridView).RowCount)
        Assert.AreEqual(4, CType(Casella(documento, "DataGridView2"), DataGridView).RowCount)
        Return documento
    End Function

    ' The Ins form filled as a user fills it: the second name of its list, the first payment, two
    ' rows (2 Montatura at 50,00 and 22%, 1 Astuccio at 5,00 and 4%), the note (a DDT's reason, a
    ' quote's or order's validity in days), then EMETTI.
    Private Shared Sub Compila(ByVal documento As Form, ByVal tipo As String)
        Scegli(documento, "ComboBox1", 1)
        Scegli(documento, "ComboBox4", 0)
        Riga(documento, "2", "Montatura", "50,00", "22")
        Riga(documento, "1", "Astuccio", "5,00", "4")
        Casella(documento, "TextBox23").Text = If(tipo = "DDT", "Riparazione", "60")
        Clic(documento, "Button6")
    End Sub

    ' Two suppliers, two clients, a unit, a payment and the shop's header of each document.
    Private Shared Sub Anagrafiche(ByVal remota As Boolean)
        EseguiSu(remota, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,ResCitta,Mail1) VALUES ('Lenti Srl','Bianchi','Mario','Roma',''),('','Verdi','Luigi','Milano','');" &
                 "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Anna'),('','Neri','Paolo');" &
                 "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
                 String.Concat({"DatiDDT", "DatiPreventivi", "DatiOrdinazione"}.Select(Function(t) "INSERT INTO " & t & " (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');")))
    End Sub

End Class
