Imports System.IO
Imports NUnit.Framework

' Modifica Dati Utente with an accented password, Modifica DDT with a discount below one unit,
' Modifica Magazzino after a save and Prima Nota once its last row is deleted: on the Access files
' and, for the z twins, on MariaDB after the switch.
<TestFixture>
Public Class Modifiche

    ' Modifica Dati Utente: Mario's password changed to one with "ü", then his data opened again
    ' with it; the password shown is the one saved.
    <Test>
    Public Sub PasswordAccentataRiletta()
        PasswordAccentata(False)
    End Sub

    <Test>
    Public Sub PasswordAccentataRilettaSuMySql()
        PasswordAccentata(True)
    End Sub

    Private Shared Sub PasswordAccentata(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            ' Mario, the administrator (password prova1), as Accedi makes him on the Access file.
            If remota Then MySqlEsegui("INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('Mario','-','tvsze5','Amministratore','-','-','-','SI')")
            Dim modifica As Form = ApriUtente(principale, z, "prova1")
            Casella(modifica, "TextBox3").Text = "müller12"
            Casella(modifica, "TextBox4").Text = "müller12"
            Clic(modifica, "Button1")
            Assert.AreEqual("Dati Modificati", Casella(modifica, "TextBox8").Text, String.Join(" / ", messaggi))
            modifica.Close()
            modifica = ApriUtente(principale, z, "müller12")
            Assert.AreEqual("müller12", Casella(modifica, "TextBox3").Text, String.Join(" / ", messaggi))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            modifica.Close()
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Modifica Dati Utente opened, Mario picked and his password given.
    Private Shared Function ApriUtente(ByVal principale As Form, ByVal z As String, ByVal password As String) As Form
        Premi(principale, "ToolStripMenuItem50")
        Dim modifica As Form = Modulo(z & "ModificaUtente")
        Attendi(Function() modifica.Visible)
        Dim utenti As ComboBox = Casella(modifica, "ComboBox2")
        utenti.SelectedIndex = utenti.Items.IndexOf("Mario")
        Casella(modifica, "TextBox9").Text = password
        Clic(modifica, "Button2")
        Return modifica
    End Function

    ' Modifica DDT: on a DDT of 2 × 150,00 and 1 × 100,00, a row of 2 × 10,00, Esente, with a
    ' discount of 0,50 inserted; its total and Tot.DDT take the discount once.
    <Test>
    Public Sub RigaConScontoSottoLUnita()
        ScontoSottoLUnita(False)
    End Sub

    <Test>
    Public Sub zRigaConScontoSottoLUnita()
        ScontoSottoLUnita(True)
    End Sub

    Private Shared Sub ScontoSottoLUnita(ByVal remota As Boolean)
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
            Scegli(ddt, "ComboBox2", 0)
            Casella(ddt, "TextBox10").Text = "2"
            Casella(ddt, "TextBox11").Text = "Lente"
            Casella(ddt, "TextBox12").Text = "10,00"
            CType(Casella(ddt, "ComboBox3"), ComboBox).SelectedItem = "Esente"
            Casella(ddt, "TextBox14").Text = "0,50"
            Clic(ddt, "Button5")
            Dim righe As DataGridView = Casella(ddt, "DataGridView1")
            Assert.AreEqual(3, righe.Rows.Count)
            Assert.AreEqual(19.5, CDbl(righe.Rows(2).Cells(8).Value))
            Assert.AreEqual(419.5, CDbl(CType(Casella(ddt, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Revisione Ordinazione: on the order emitted, revised as Documenti revises it, a row of 2 ×
    ' 12,35 at 22% with a discount of 0 typed without a comma, and a row of 2 × 20,00 at 22% with a
    ' discount of 0,50; each row's total is worked out, the discount below one taken once.
    <Test>
    Public Sub RevisioneRigheConScontoZeroESottoLUnita()
        RevisioneSconti(False)
    End Sub

    <Test>
    Public Sub zRevisioneRigheConScontoZeroESottoLUnita()
        RevisioneSconti(True)
    End Sub

    Private Shared Sub RevisioneSconti(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Documenti.Emesso(principale, messaggi, "Ordinazione", remota)
                                    Dim ordine As Form = Documenti.Rivedi(principale, "ToolStripMenuItem58", If(remota, "zRevOrdinazione", "RevOrdinazione"), "Lenti Srl (Bianchi Mario)", "CheckBox5")
                                    Riga(ordine, "2", "Lenti", "12,35", "22", "0")
                                    Riga(ordine, "2", "Montatura", "20,00", "22", "0,50")
                                    Dim righe As DataGridView = Casella(ordine, "DataGridView1")
                                    Assert.AreEqual(5, righe.RowCount, String.Join(" / ", messaggi))
                                    Assert.AreEqual({30.14, 48.19}, {CDbl(righe.Rows(3).Cells(8).Value), CDbl(righe.Rows(4).Cells(8).Value)}, String.Join(" / ", messaggi))
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                End Sub, DialogResult.No)
    End Sub

    ' Modifica Magazzino: a warehouse saved; with the list reloaded and nothing picked, its fields
    ' and Save are off again until a warehouse is picked.
    <Test>
    Public Sub MagazzinoSalvatoSenzaScelta()
        MagazzinoSalvato(False)
    End Sub

    <Test>
    Public Sub MagazzinoSalvatoSenzaSceltaSuMySql()
        MagazzinoSalvato(True)
    End Sub

    Private Shared Sub MagazzinoSalvato(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, "INSERT INTO Magazzino (Nome,Citta) VALUES ('Centrale','Firenze'),('Vetrina','Prato')")
            Premi(principale, "ToolStripMenuItem38")
            Dim modifica As Form = Modulo(If(remota, "zModMagazzino", "ModMagazzino"))
            CType(Casella(modifica, "ComboBox1"), ComboBox).SelectedIndex = 1
            Casella(modifica, "TextBox2").Text = "Pistoia"
            Clic(modifica, "Button1")
            Assert.AreEqual({"Salvare le modifiche del magazzino Vetrina?", "Il nuovo magazzino è stato salvato."}, messaggi.ToArray())
            Assert.AreEqual("False|False", CType(Casella(modifica, "Button1"), Button).Enabled & "|" & CType(Casella(modifica, "TextBox1"), TextBox).Enabled)
            CType(Casella(modifica, "ComboBox1"), ComboBox).SelectedIndex = 0
            Assert.AreEqual("True|Centrale", CType(Casella(modifica, "Button1"), Button).Enabled & "|" & Casella(modifica, "TextBox1").Text)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("Centrale|Firenze" & vbLf & "Vetrina|Pistoia", LeggiSu(remota, "SELECT Nome,Citta FROM Magazzino ORDER BY ID"))
    End Sub

    ' Prima Nota Libera: an income of 122 entered, then deleted (right click, Yes); the balance
    ' shows 0,00.
    <Test>
    Public Sub PrimaNotaSaldoDopoLUltimaRiga()
        PrimaNotaSaldo(False)
    End Sub

    <Test>
    Public Sub zPrimaNotaSaldoDopoLUltimaRiga()
        PrimaNotaSaldo(True)
    End Sub

    Private Shared Sub PrimaNotaSaldo(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            Premi(principale, "ToolStripMenuItem35")
            Dim form As Form = Modulo(If(remota, "zPrimaNota", "PrimaNota"))
            Attendi(Function() form.Visible)
            If remota Then Casella(form, "TextBox2").Text = Date.Today.ToShortDateString
            Casella(form, "TextBox3").Text = "Vendita occhiali"
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 0
            Casella(form, "TextBox5").Text = "122,00"
            Clic(form, "Button1") ' Inserisci
            Assert.AreEqual(122.0, CDbl(Casella(form, "TextBox1").Text))
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Documenti.TogliRiga(righe, 0, messaggi)
            Assert.AreEqual(0, righe.Rows.Count, String.Join(" / ", messaggi))
            Assert.AreEqual("0,00", Casella(form, "TextBox1").Text)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
