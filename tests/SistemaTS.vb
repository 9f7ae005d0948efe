Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

' The Sistema TS screens (Contabilità > Sistema TS), opened from their menu items by the logged-in
' administrator. The sendings go to the Sistema TS stand-in (stubs/SistemaTS) on https://localhost:8730,
' where the program's endpoint settings point. The program's internet check (the maker's site) and
' the demo check stand before each sending: the tests begin behind them, calling what the button
' calls once they pass.
<TestFixture>
Public Class SistemaTS

    ' The owner's Sistema TS data, as Dati Attività STS saves them.
    Private Const Proprietario As String = "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES ('VRDGPP70C15F205X','01234567890','120','201','654321','UTENTE1','Parola1','1234567890')"

    <Test>
    Public Sub DatiAttivitaSTSSalvaCredenzialiEOpzioni()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "DatiPropietarioToolStripMenuItem")
            Dim dati As Form = Modulo("SistemaTSdati")
            Dim valori As String() = {"RSSMRA80A01H501U", "01234567890", "120", "201", "654321", "UTENTE1", "Parola1", "1234567890"}
            For i As Integer = 0 To valori.Length - 1
                Casella(dati, "TextBox" & (i + 1)).Text = valori(i)
            Next
            CType(Casella(dati, "Button1"), Button).PerformClick() ' SALVA DATI
            CType(Casella(dati, "CheckBox12"), CheckBox).Checked = True ' AA (Altre Spese)
            CType(Casella(dati, "Button2"), Button).PerformClick() ' SALVA OPZIONI
            Attendi(Function() messaggi.Count >= 2)
            Assert.AreEqual({"Dati salvati.", "Opzioni Salvate."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("RSSMRA80A01H501U|01234567890|120|201|654321|UTENTE1|Parola1|1234567890",
                        Sqlite("Database.mdb", "SELECT CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode FROM SistemaTSdati"))
        Assert.AreEqual("1|1", Sqlite("Database.mdb", "SELECT OptAD,OptAA FROM SistemaTSOpzioni"))
    End Sub

    <Test>
    Public Sub InoltroScontrinoSTSInviaERiceveLaRicevutaPdf()
        Dim servizio As Process = AvviaServizio()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim tessera As Timer = RispondiTessera("RSSMRA80A01H501U")
        Dim protocollo As String
        Try
            Sqlite("Database.mdb", Proprietario)
            Premi(principale, "InvioRapidoToolStripMenuItem")
            Dim rapido As Form = Modulo("SistemaTSRapido")
            Attendi(Function() rapido.Visible)
            CType(Casella(rapido, "Button6"), Button).PerformClick() ' the health card, swiped
            Assert.AreEqual("RSSMRA80A01H501U", Casella(rapido, "TextBox20").Text)
            Casella(rapido, "TextBox23").Text = "15" ' receipt number
            Casella(rapido, "TextBox21").Text = "2" ' cash register
            Dim righe As DataGridView = Casella(rapido, "DataGridView2")
            For Each riga As Object() In {New Object() {"Occhiali da vista", 1, 120.5D}, New Object() {"Lenti a contatto", 3, 15D}, New Object() {"Liquido", 1, 8D}}
                Casella(rapido, "TextBox1").Text = riga(0)
                CType(Casella(rapido, "NumericUpDown1"), NumericUpDown).Value = riga(1)
                CType(Casella(rapido, "NumericUpDown2"), NumericUpDown).Value = riga(2)
                CType(Casella(rapido, "ComboBox2"), ComboBox).SelectedItem = "AD - Marchio CE"
                CType(Casella(rapido, "Button1"), Button).PerformClick() ' AGGIUNGI
            Next
            ' The second line modified (2 pairs of lenses), the third deleted.
            righe.CurrentCell = righe.Rows(1).Cells(1)
            rapido.GetType().GetMethod("DataGridView2_CellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(rapido, {righe, New DataGridViewCellEventArgs(1, 1)})
            CType(Casella(rapido, "NumericUpDown1"), NumericUpDown).Value = 2
            CType(Casella(rapido, "Button2"), Button).PerformClick() ' MODIFICA
            righe.CurrentCell = righe.Rows(2).Cells(1)
            rapido.GetType().GetMethod("DataGridView2_CellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(rapido, {righe, New DataGridViewCellEventArgs(1, 2)})
            CType(Casella(rapido, "Button3"), Button).PerformClick() ' ELIMINA
            Assert.AreEqual(2, righe.RowCount)
            StringAssert.Contains("<numDocumento>15</numDocumento>", Casella(rapido, "TextBox8").Text)

            ' INVIA: the internet check refuses here; what the button does behind it.
            CType(Casella(rapido, "Button5"), Button).PerformClick()
            Assert.AreEqual("Impossibile procedere. Nessun Collegamento Internet!", messaggi.Last())
            messaggi.Clear()
            Dim esito As Integer = Esegui(rapido, "InvioDati")
            Assert.AreNotEqual(0, esito, String.Join(" / ", messaggi))
            If Not CBool(Esegui(rapido, "GiàEmesso")) Then Esegui(rapido, "SalvaVendita")
            Esegui(rapido, "SalvaOperazione", esito)
            Esegui(rapido, "Resetstart")
            StringAssert.StartsWith("ESITO:000 Invio accolto", messaggi(0))
            protocollo = Sqlite("Database.mdb", "SELECT Protocollo FROM SistemaTSEsito")
            ' RICHIEDI RICEVUTA PDF, behind the same check.
            Esegui(rapido, "RichiediDPF")
        Finally
            tessera.Stop()
            Esci(principale)
            servizio.Kill()
        End Try
        Assert.AreEqual("Invio Dati Accolto|000", Sqlite("Database.mdb", "SELECT Descrizione,CodiceEsito FROM SistemaTSEsito"))
        Assert.AreEqual("I|RSSMRA80A01H501U|Scontrino|1", Sqlite("Database.mdb", "SELECT TipoDiOperazione,CodiceFiscale,TipoDocumento,IDEsito FROM SistemaTSGestione"))
        Assert.AreEqual("Occhiali da vista|1|120.5|AD|15|2" & vbLf & "Lenti a contatto|2|15.0|AD|15|2",
                        Sqlite("Database.mdb", "SELECT trim(Descrizione),Qta,PrezzoUnitario,TipoSpesa,NumScontrino,NumeroCassa FROM StoricoListaVendite ORDER BY ID"))
        ' The stand-in received the file (three expense lines, one for each unit) and made the receipt from it.
        Dim archivio As String = Path.Combine(Application.StartupPath, "SistemaTSServizio", "archivio", protocollo)
        StringAssert.Contains("documenti=1", File.ReadAllText(Path.Combine(archivio, "invio.txt")))
        Dim pdf As String = Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & protocollo & ".pdf")
        StringAssert.Contains("Protocollo: " & protocollo, File.ReadAllText(pdf))
    End Sub

    ' The Sistema TS stand-in started on https://localhost:8730, its archive empty, with the key pair
    ' that "setup" makes; SanitelCF.cer is put in the program's folder, as the program downloads it.
    Private Function AvviaServizio() As Process
        Dim cartella As String = Path.Combine(Application.StartupPath, "SistemaTSServizio")
        EseguiStub("SistemaTS", "setup", """" & cartella & """")
        If Directory.Exists(Path.Combine(cartella, "archivio")) Then Directory.Delete(Path.Combine(cartella, "archivio"), True)
        File.Copy(Path.Combine(cartella, "SanitelCF.cer"), Path.Combine(Application.StartupPath, "SanitelCF.cer"), True)
        Dim servizio As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" 8730 ""{2}""", Path.Combine(Application.StartupPath, "SistemaTS.exe"), Path.Combine(cartella, "archivio"), Path.Combine(cartella, "sistemats.pfx"))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        servizio.StandardOutput.ReadLine() ' listening
        Return servizio
    End Function

    ' A timer that answers the program's prompt for the health card ("Strisciare la Tessera
    ' Sanitaria:") with the code given, as the card reader types it.
    Private Function RispondiTessera(ByVal codice As String) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType() Is GetType(Form) AndAlso f.Visible AndAlso f.Controls.OfType(Of Label).Any(Function(l) l.Text.StartsWith("Strisciare")) Then
                                           f.Controls.OfType(Of TextBox).Single().Text = codice
                                           f.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' A method of the form, called as its button's handler calls it.
    Private Function Esegui(ByVal form As Form, ByVal nome As String, ByVal ParamArray argomenti As Object()) As Object
        Return form.GetType().GetMethod(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(form, argomenti)
    End Function

End Class
