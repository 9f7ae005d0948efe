Imports System.IO
Imports NUnit.Framework

' The conservation packages of the e-invoices (FatturePA, "Fatturazione Plus" bought): a PdA with
' one file, closed by its index (iPdA, ID 1, named 7).
<TestFixture>
Public Class FatturePAConservazione

    ' A closed PdA keeps its file and its description: removing the file and editing the PdA are
    ' both refused, as the iPdA that closed it is found by its package.
    <Test>
    Public Sub FatturePARifiutaDiModificareUnPdAChiuso()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim fpa As Form = Pacchetti(principale)
            Seleziona(fpa, "DataGridView24")
            messaggi.Clear()
            Clicca(fpa, "Button84") ' remove the file from the PdA
            Clicca(fpa, "Button85") ' edit the PdA
            Assert.AreEqual({"Rimuovere il file IT01234567890_00001.xml.p7m dal PdA ID:PdA2026?", "PdA già chiuso. Impossibile Rimuovere il file.",
                             "Modificare i dati del PdA ID:PdA2026?", "PdA già chiuso. Impossibile modificare."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("PdA2026|IT01234567890_00001.xml.p7m", Sqlite("Database.mdb", "SELECT IDPdA,FileNome FROM FileGruppo"))
        Assert.AreEqual("Fatture PA", Sqlite("Database.mdb", "SELECT Descrizione FROM PdA"))
    End Sub

    ' The closed PdA double-clicked, then a new one picked in the list and deleted: the one picked
    ' goes, the closed one stays.
    <Test>
    Public Sub FatturePAEliminaIlPdAScelto()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim fpa As Form = Pacchetti(principale)
            Casella(fpa, "TextBox364").Text = "PdA2027"
            Clicca(fpa, "Button92")
            Dim griglia As DataGridView = Casella(fpa, "DataGridView24")
            griglia.CurrentCell = griglia.Item(1, 0)
            Solleva(griglia, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
            griglia.CurrentCell = griglia.Item(1, 1)
            Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(1, 1))
            messaggi.Clear()
            Clicca(fpa, "Button83")
            Assert.AreEqual({"Eliminare i dati del PdA ID:PdA2027?"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("PdA2026", Sqlite("Database.mdb", "SELECT IDPdA FROM PdA"))
    End Sub

    ' Undoing the signed state of the iPdA picked in its list resets that row and deletes its
    ' signed file from the package's folder.
    <Test>
    Public Sub FatturePAAnnullaLaFirmaDellIPdA()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim firmato As String = Path.Combine(Application.StartupPath, "ArchivioFtPA", "iPdA", "7", "iPdA_7.xml.p7m")
        Try
            Dim fpa As Form = Pacchetti(principale)
            ' The iPdA signed with its file in the package's folder, as SET FIRMATA leaves it.
            File.WriteAllText(firmato, "<iPdA/>")
            Sqlite("Database.mdb", "UPDATE iPdA SET Firmato='SI',FileFirmato='" & firmato & "',NomeFileFirmato='iPdA_7.xml.p7m';")
            Seleziona(fpa, "DataGridView26")
            Assert.IsTrue(CType(Casella(fpa, "CheckBox70"), CheckBox).Checked, "Firmato")
            Clicca(fpa, "Button104")
            Assert.IsFalse(CType(Casella(fpa, "CheckBox70"), CheckBox).Checked, "Firmato")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("NO||", Sqlite("Database.mdb", "SELECT Firmato,FileFirmato,NomeFileFirmato FROM iPdA WHERE ID=1"))
        Assert.IsFalse(File.Exists(firmato), "signed file left")
    End Sub

    ' The composer opened from its menu item; a PdA made in its tab, its file put in and the PdA
    ' zipped, signed, stamped and archived elsewhere, then closed with its iPdA named 7.
    Private Function Pacchetti(ByVal principale As Form) As Form
        Dim archivio As String = Path.Combine(Application.StartupPath, "ArchivioFtPA")
        If Directory.Exists(archivio) Then Directory.Delete(archivio, True)
        ' The shop's own data, which the composer asks for first.
        Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,Telefono,Provincia,Comune,REAUfficio,REANumero,REAStatoLiquidazione,ProgressivoInvio) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','','','0612345','RM','Roma','','','LS','');")
        Casella(principale, "TextBox7").Text = "SI"
        Premi(principale, "VecchieFtPAV11ToolStripMenuItem")
        Dim fpa As Form = Modulo("FatturePA")
        Attendi(Function() fpa.Visible)
        Casella(fpa, "TextBox364").Text = "PdA2026"
        Casella(fpa, "TextBox361").Text = "Fatture PA"
        Clicca(fpa, "Button92")
        Sqlite("Database.mdb", "INSERT INTO FileGruppo (IDPdA,FileNome) VALUES ('PdA2026','IT01234567890_00001.xml.p7m');" &
               "UPDATE PdA SET Zippato='PdA2026.zip',Firmato='SI',Marcato='SI',Archiviato='SI',NomeArchivio='Disco 1';")
        Seleziona(fpa, "DataGridView24")
        Casella(fpa, "TextBox368").Text = "7"
        Clicca(fpa, "Button87")
        Return fpa
    End Function

    ' The first row of the list clicked, its tab brought to the front.
    Private Sub Seleziona(ByVal fpa As Form, ByVal nome As String)
        Dim griglia As DataGridView = Casella(fpa, nome)
        Davanti(griglia)
        griglia.CurrentCell = griglia.Item(1, 0)
        Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
    End Sub

End Class
