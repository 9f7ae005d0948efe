Imports System.IO
Imports NUnit.Framework

' Contabilità > Sistema TS > Invio Dati (Gestione Trasmissione Dati), with the owner's Sistema TS
' data saved: the receipt number of a sale corrected, the paper invoices exported as XML.
<TestFixture>
Public Class SistemaTSInvioDati

    ' A sale of today with receipt number 17 and a paper invoice of today, one line (AD) of 10.50 plus
    ' 22% VAT. SALVA N° SCONTRINO, answered Yes, saves 18 on the sale. ESPORTA FATTURE XML, answered No
    ' to its questions (paper invoices, AD lines only): the total goes into importo as a decimal, 12.81.
    <Test>
    Public Sub GestioneSalvaIlNumeroScontrinoEdEsportaLeFattureXML()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi(Function() Nothing)
        Dim cartella As String = Path.Combine(Application.StartupPath, "FattureXML")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        Dim oggi As Date = Date.Today
        Try
            Sqlite("Database.mdb", "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES ('VRDGPP70C15F205N','01234567890','120','201','654321','UTENTE1','Parola1','1234567890')")
            Sqlite("Database.mdb", "INSERT INTO StoricoListaVendite (IDLista,IDMerce,Descrizione,Qta,PrezzoUnitario,CodiceInterno,CH,IVA,DataLista,ModPag,NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES (3,0,'Montatura',1,80,'00000','S','0',date('now','localtime'),'Contanti','17',0,'BNCLRA85M41F205C','AD','2')")
            Sqlite("Database.mdb", "INSERT INTO Fatture (ID,Numero,Giorno,Mese,Anno) VALUES (1,7," & oggi.Day & "," & oggi.Month & "," & oggi.Year & ")")
            Sqlite("Database.mdb", "INSERT INTO ClienteFattura (Fattura,Cognome,CF) VALUES (1,'Rossi','RSSMRA80A01H501U')")
            Sqlite("Database.mdb", "INSERT INTO ContenutoFattura (Fattura,Descrizione,Quantità,PrezzoUni,AliquotaIVA,Prez3) VALUES (1,'Occhiali (AD)',1,10.5,0.22,10.5)")
            Premi(principale, "InvioDatiToolStripMenuItem")
            Dim gestione As Form = Modulo("SistemaTSGestione")
            Attendi(Function() gestione.Visible)
            Dim elenco As DataGridView = Casella(gestione, "DataGridView1")
            Assert.AreEqual({"Scontrino", "Fattura"}, elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(3).Value).ToArray())

            elenco.CurrentCell = elenco.Rows(0).Cells(1)
            Solleva(elenco, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
            Casella(gestione, "TextBox23").Text = "18"
            CType(Casella(gestione, "Button3"), Button).PerformClick()
            Assert.AreEqual("18", elenco.Rows(0).Cells(6).Value, String.Join(" / ", messaggi))

            RispondiMessaggi(New List(Of String), DialogResult.No).Stop()
            CType(Casella(gestione, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            CType(Casella(gestione, "Button43"), Button).PerformClick()
            Assert.AreEqual("File Creato e pronto per essere importato!", messaggi.Last(), String.Join(" / ", messaggi))
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try
        Assert.AreEqual("18", Sqlite("Database.mdb", "SELECT NumScontrino FROM StoricoListaVendite"))
        StringAssert.Contains("<importo>12.81</importo>", File.ReadAllText(Directory.GetFiles(cartella, "FileXLS_*.xml").Single()))
    End Sub

End Class
