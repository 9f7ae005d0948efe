Imports System.IO
Imports NUnit.Framework

' The e-invoices (Contabilità > Fatture > Fatture Elettroniche): the v1.1 composer on the Access
' files, its twin on MariaDB, the quick v1.2 invoice, the PA and private v1.2 e-invoices and the
' sending platform. Each starts from an invoice issued as InsFattura issues it (two rows), put in
' with sqlite3 as InsFattura's emit writes it (Fatture, IntestazioneFattura, ClienteFattura,
' ContenutoFattura), for a customer of the Anagrafica, with the shop's own data in DatiFatture.
' The "Fatturazione Plus" module check (Principale.TextBox7 = "SI") stays in force: where a
' function stands behind it, the test sets the flag as the bought module does and begins there.
<TestFixture>
Public Class FatturePA

    <Test>
    Public Sub FatturePAComponeSalvaEGeneraXMLDaUnaFatturaEmessa()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim xml As String = Path.Combine(Application.StartupPath, "IT01234567890_00001.xml")
        File.Delete(xml)
        Dim visti As String() = Nothing
        Dim dialoghi As Timer = RispondiDialoghi(Nothing)
        Try
            Casella(principale, "TextBox7").Text = "SI"
            Premi(principale, "VecchieFtPAV11ToolStripMenuItem")
            Dim fpa As Form = Modulo("FatturePA")
            Attendi(Function() fpa.Visible)
            ' Document 1 of this year, one invoice (Singola Fattura).
            Casella(fpa, "TextBox57").Text = "1"
            Casella(fpa, "TextBox147").Text = Date.Today.Year.ToString()
            ' Transmission: the shop's VAT number, the sending number and the office's code; the
            ' seller (the shop's data, loaded at the start) gets its tax regime and country.
            Casella(fpa, "ComboBox1").Text = "IT"
            Casella(fpa, "TextBox3").Text = "01234567890"
            Casella(fpa, "TextBox4").Text = "00001"
            Casella(fpa, "TextBox6").Text = "UFABCD"
            CType(Casella(fpa, "ComboBox61"), ComboBox).SelectedIndex = 0
            Casella(fpa, "ComboBox3").Text = "IT"
            ' The customer of the issued invoice, picked from the Anagrafica.
            CType(Casella(fpa, "ComboBox68"), ComboBox).SelectedIndex = 0
            Casella(fpa, "ComboBox7").Text = "IT"
            Casella(fpa, "ComboBox8").Text = "IT"
            ' General data: an invoice in euro of the issued invoice's date.
            Casella(fpa, "ComboBox11").Text = "TD01"
            Casella(fpa, "ComboBox12").Text = "EUR"
            Casella(fpa, "TextBox74").Text = Date.Today.ToString("yyyy-MM-dd")
            Clicca(fpa, "Button15")
            ' The two rows of the issued invoice, each with its VAT summary.
            For Each riga As String() In {New String() {"Montatura Aurora", "1.00", "100.00", "100.00"}, New String() {"Lenti progressive", "2.00", "150.00", "300.00"}}
                Casella(fpa, "TextBox156").Text = riga(0)
                Casella(fpa, "TextBox157").Text = riga(1)
                Casella(fpa, "TextBox158").Text = "PZ"
                Casella(fpa, "TextBox162").Text = riga(2)
                Casella(fpa, "TextBox165").Text = riga(3)
                Casella(fpa, "TextBox166").Text = "22.00"
                Casella(fpa, "TextBox179").Text = "22.00"
                Casella(fpa, "TextBox181").Text = riga(3)
                Casella(fpa, "ComboBox29").Text = "I"
                Clicca(fpa, "Button12")
            Next
            Clicca(fpa, "Button51") ' SALVA DOCUMENTO
            Clicca(fpa, "Button52") ' GENERA FILE <XML>, in the folder the dialog proposes
            visti = messaggi.ToArray()
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual({"Dati Inseriti.", "Dati Inseriti.", "Dati Inseriti.", "Salvare il documento N°:1, Anno:" & Date.Today.Year & "?", "File IT01234567890_00001.xml Generato."}, visti)
        ' The document, its e-invoice (the composer issues it as invoice 2 of the year) and its file.
        Assert.AreEqual("1|" & Date.Today.Year, Sqlite("Database.mdb", "SELECT Numero,Anno FROM DocFtPA"))
        Assert.AreEqual("2|IT_01234567890_00001.xml|SI", Sqlite("Database.mdb", "SELECT Numero,NomeFile,Generata FROM FattureElettroniche"))
        Assert.AreEqual("Comune di Roma|02438750586", Sqlite("Database.mdb", "SELECT RagSociale,Piva FROM ClienteFattura WHERE Fattura=(SELECT ID FROM Fatture WHERE Numero=2)"))
        Dim documento As New Xml.XmlDocument()
        documento.Load(xml)
        Dim testo As String = documento.OuterXml
        For Each atteso As String In {"<CodiceDestinatario>UFABCD</CodiceDestinatario>", "<Denominazione>Ottica Aurora Srl</Denominazione>", "<Denominazione>Comune di Roma</Denominazione>",
                                      "<Descrizione>Montatura Aurora</Descrizione>", "<Descrizione>Lenti progressive</Descrizione>", "<PrezzoTotale>300.00</PrezzoTotale>",
                                      "<ImponibileImporto>400.00</ImponibileImporto><Imposta>88.00</Imposta>"}
            StringAssert.Contains(atteso, testo)
        Next
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The shop's data, a customer, and invoice 1 issued to it with two rows, as InsFattura writes them.
    Private Sub FatturaEmessa()
        Dim oggi As Date = Date.Today
        Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,ResVia,ResN,ResCap,ResCitta,ResProvincia,ResStato) VALUES ('Comune di Roma','','','','02438750586','Via del Campidoglio','1','00186','Roma','RM','Italia');" &
               "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (1," & oggi.Day & "," & oggi.Month & "," & oggi.Year & ",'Contanti','0','0','0','',' ',0,'NO');" &
               "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF) SELECT max(ID),'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890' FROM Fatture;" &
               "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) SELECT max(ID),'Comune di Roma','','','Via del Campidoglio','1','00186','Roma','02438750586','','Italia','RM','R' FROM Fatture;" &
               "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Montatura Aurora','PZ',1,100,22,0,'M01',0.22 FROM Fatture;" &
               "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Lenti progressive','PZ',2,150,22,0,'L01',0.22 FROM Fatture;")
    End Sub

    ' The button of the form pressed as its user presses it: the tab pages that hold it brought to
    ' the front first.
    Private Sub Clicca(ByVal form As Form, ByVal nome As String)
        Dim pulsante As Button = Casella(form, nome)
        Dim c As Control = pulsante
        Do While c.Parent IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = c
            c = c.Parent
        Loop
        Assert.IsTrue(pulsante.Visible AndAlso pulsante.Enabled, nome & " visible")
        pulsante.PerformClick()
    End Sub

    ' A timer that answers the folder dialogs with the folder they propose (OK) and the file
    ' dialogs with the file that file() gives, as a user picks them. The test stops it.
    Private Function RispondiDialoghi(ByVal file As Func(Of String)) As Timer
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                       Dim apri As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                                       If apri Is Nothing Then
                                           f.DialogResult = DialogResult.OK
                                       Else
                                           f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file()
                                           apri.PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

End Class
