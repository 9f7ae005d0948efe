Imports System.IO
Imports NUnit.Framework

' Prima Nota > Partita Doppia and Prima Nota Libera opened on a new shop's plain data.
<TestFixture>
Public Class PartitaDoppiaEPrimaNota

    ' Partita Doppia opened on a shop with no payment methods yet, whose only document is a received
    ' invoice of 200 at 22%: the screen opens and the VAT balance is that invoice's VAT, -44.
    <Test>
    Public Sub PartitaDoppiaSoloFatturaRicevutaSenzaPagamenti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", Fatture.UnaFatturaRicevuta)
            Premi(principale, "ToolStripMenuItem36")
            Dim form As Form = Modulo("PartitaDoppia")
            Attendi(Function() form.Visible)
            Assert.AreEqual("-44", Casella(form, "TextBox40").Text)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Partita Doppia opened on a receipt whose customer row is the placeholder 'Nessun Dato' (no VAT
    ' number, no tax code), beside the shop's till account: the receipt gets an account of its own.
    <Test>
    Public Sub PartitaDoppiaRicevutaSenzaDatiCliente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", Fatture.UnaRicevuta.Replace("(1,'','Verdi','Anna','','','','','','VRDNNA','','','CN')", "(1,'Nessun Dato','','','','','','','','','','','R')") &
                   "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('Cassa negozio','','','','Cassa',0,0);")
            Premi(principale, "ToolStripMenuItem36")
            Dim form As Form = Modulo("PartitaDoppia")
            Attendi(Function() form.Visible)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("Cassa negozio|Cassa" & vbLf & "Nessun Dato|Cliente", Sqlite("Database.mdb", "SELECT Descrizione,TIPOLOGIA FROM ContiPD ORDER BY ID"))
    End Sub

    ' Partita Doppia's accounts: one in a grouping and sub-grouping loaded for editing, then one in
    ' none loaded and its IBAN changed: each shows its own grouping ids, and the second keeps none.
    <Test>
    Public Sub PartitaDoppiaContoModificatoTieneIRaggruppamenti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim scelti As New List(Of String)
        Try
            Sqlite("Database.mdb", "INSERT INTO RagContiPD (Descrizione) VALUES ('Clienti'),('Fornitori');INSERT INTO SottoRagContiPD (Descrizione) VALUES ('Milano');" &
                   "INSERT INTO ContiPD (Descrizione,Piva,CODFISC,IBAN,TIPOLOGIA,IDRag,IDSRag) VALUES ('Cassa negozio','','','','Cassa',2,1),('Banca Intesa','','','','Banca',0,0);")
            Premi(principale, "ToolStripMenuItem36")
            Dim form As Form = Modulo("PartitaDoppia")
            Attendi(Function() form.Visible)
            CType(Casella(form, "TabControl1"), TabControl).SelectedIndex = 1 ' Conti
            Dim conti As DataGridView = Casella(form, "DataGridView1")
            For Each riga As Integer In {0, 1}
                conti.CurrentCell = conti.Rows(riga).Cells(1)
                Solleva(conti, "OnCellClick", New DataGridViewCellEventArgs(1, riga))
                Clic(form, "Button1") ' Modifica il conto scelto
                scelti.Add(String.Join("/", {"ComboBox8", "ComboBox9"}.Select(Function(c) Casella(form, c).Text)))
            Next
            Casella(form, "TextBox8").Text = "IT00A0000000000000000000002"
            Clic(form, "Button3") ' Modifica conto
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("2/1|0/0", String.Join("|", scelti))
        Assert.AreEqual("Cassa negozio||2|1" & vbLf & "Banca Intesa|IT00A0000000000000000000002|0|0", Sqlite("Database.mdb", "SELECT Descrizione,IBAN,IDRag,IDSRag FROM ContiPD ORDER BY ID"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Partita Doppia on a new shop, with no accounts yet: the edit button pressed on the empty list
    ' loads nothing, so the save that follows reports that no account is chosen.
    <Test>
    Public Sub PartitaDoppiaModificaContoSenzaConti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Premi(principale, "ToolStripMenuItem36")
            Dim form As Form = Modulo("PartitaDoppia")
            Attendi(Function() form.Visible)
            CType(Casella(form, "TabControl1"), TabControl).SelectedIndex = 1 ' Conti
            Clic(form, "Button1") ' Modifica il conto scelto
            Clic(form, "Button3") ' Modifica conto
            Assert.AreEqual({"Nessun Conto selezionato."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Prima Nota Libera opened on two clients entered without a VAT number: both are listed.
    <Test>
    Public Sub PrimaNotaClientiSenzaPartitaIva()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA'),('','Verdi','Anna','VRDNNA');")
            Premi(principale, "ToolStripMenuItem35")
            Dim form As Form = Modulo("PrimaNota")
            Attendi(Function() form.Visible)
            Assert.AreEqual({"Rossi Mario", "Verdi Anna"}, CType(Casella(form, "ComboBox3"), ComboBox).Items.Cast(Of Object).Select(Function(v) v.ToString()).ToArray())
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
