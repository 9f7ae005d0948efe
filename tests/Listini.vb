' Exercises the suppliers' price-list import and the list browser through the real menus. Each
' import test builds supplier files in a fresh folder and starts a Rispondi timer to answer the
' password box and file dialogs. It then hands each file to Importa, which selects a page, waits
' for its worker, chooses the file and clicks import. Messages captured by Accedi are checked
' first; rows read back from Upgrade.mdb and Database.mdb are checked after Esci. A Rispondi timer
' must stay running while a prompt or dialog can appear and must be stopped before Esci.
Imports System.IO
Imports NUnit.Framework

' The suppliers' price lists: Merce > Aggiornamento Listini, behind its password, imports the files
' the suppliers ship into their tables of Upgrade.mdb and into Listini, and dates them in
' DateListini; Merce > Sfoglia Listini shows Listini.
<TestFixture>
Public Class Listini

    ' The password asked wrong is refused; the right one opens the form and is kept. On Kering's
    ' page its .xlsx, on Diesse's its ;-separated .csv, each chosen with Scegli File... and read with
    ' Importa Listino, as the suppliers lay them out (the columns the import reads).
    <Test>
    Public Sub AggiornamentoListiniImportaKeringEDiesseDopoLaPassword()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        ' The folder is wiped by NuovaCartella, so both supplier files are written only after this
        ' single call.
        Dim cartella As String = NuovaCartella()
        Dim kering As String = Path.Combine(cartella, "Kering.xlsx")
        ' The workbook is built in memory with NPOI: a header row, then two items whose EANs
        ' differ in form, one prefixed with an apostrophe, and whose Tipologia reads OCCHIALE DA
        ' VISTA or OCCHIALE DA SOLE.
        Dim cartellaXlsx As New NPOI.XSSF.UserModel.XSSFWorkbook()
        Dim foglio As NPOI.SS.UserModel.ISheet = cartellaXlsx.CreateSheet("Listino")
        Riga(foglio, 0, "EAN", "Codice", "Marchio", "Modello", "Colore", "Calibro", "Ponte", "Asta", "Tipologia", "Prezzo USD", "Materiale", "Genere", "Forma", "Prezzo Acquisto", "Prezzo Pubblico")
        ' The last two values are numbers, so Riga writes them as numeric cells; the assertion
        ' expects 120.5 and 250 stored as 120.5 and 250.0, and the apostrophe dropped from the
        ' EAN.
        Riga(foglio, 1, "'889652123456", "GG0010O-001", "Gucci", "GG0010O", "Nero", "53", "18", "145", "OCCHIALE DA VISTA", "150", "Acetato", "Donna", "Cat", 120.5, 250)
        Riga(foglio, 2, "889652654321", "GG0020S-002", "Gucci", "GG0020S", "Avana", "55", "17", "140", "OCCHIALE DA SOLE", "180", "Metallo", "Uomo", "Pilot", 140, 290)
        ' The stream must be closed before the form reads the file, which the Using block
        ' guarantees.
        Using flusso As New FileStream(kering, FileMode.Create)
            cartellaXlsx.Write(flusso)
        End Using
        Dim diesse As String = Path.Combine(cartella, "Diesse.csv")
        ' Semicolon-separated with comma decimals: 45,50 is expected back as 45.5, and MODELLO,
        ' VERSIONE and DESCRIZIONE as one Modello, DS100 - C1 (Ovale).
        File.WriteAllLines(diesse, {
            "CODBAR;CODEST;LINEA;MODELLO;COLORE;CALIBRO;PONTE;ASTA;PRINTCOD;DESCRIZIONE;VERSIONE;TIPOLOGIA;PREZZO ACQUISTO;PREZZO LISTINO",
            "8033000111222;DS100-C1;Diesse;DS100;Blu;50;19;140;P100;Ovale;C1;VISTA;45,50;99,00"})
        Try
            ' A wrong password: refused, and the form is not opened.
            Dim risposte As Timer = Rispondi("SBAGLIATA")
            ' Premi blocks on the password box; the timer, ticking every 100 ms during that modal
            ' loop, types the wrong password and confirms.
            Premi(principale, "AggiornamentoListiniToolStripMenuItem")
            ' Stopped so the wrong answer is not typed into the next prompt; a new timer with the
            ' right password replaces it.
            risposte.Stop()
            Assert.AreEqual("La Password inserita NON è corretta!", messaggi.Last())
            ' A refused password must leave no AggiornamentoListini child open in the main form.
            Assert.IsFalse(principale.MdiChildren.Any(Function(f) f.Name = "AggiornamentoListini"))
            risposte = Rispondi("TORVALIO33")
            Premi(principale, "AggiornamentoListiniToolStripMenuItem")
            Dim form As Form = Modulo("AggiornamentoListini")
            ' The form appears only after the password box closes, so the checks wait for it.
            Attendi(Function() form.Visible)
            StringAssert.StartsWith("La Password inserita è corretta!", messaggi.Last())
            ' The accepted password is written to row 1 of PermessoListini; the other tests set it
            ' there themselves.
            Assert.AreEqual("TORVALIO33", Sqlite("Database.mdb", "SELECT PassList FROM PermessoListini WHERE ID=1"))

            ' This timer stays running through both imports, because each Scegli File... opens a
            ' file dialog that only it can answer.
            Importa(form, "TabPage23", "BackgroundWorker22", kering, "Button109", "TextBox59", "Button110")
            Assert.AreEqual("Listini Kering Aggiornati!", messaggi.Last())
            Importa(form, "TabPage17", "BackgroundWorker17", diesse, "Button71", "TextBox49", "Button72")
            risposte.Stop()
            Assert.AreEqual("Listini Diesse Aggiornati!", messaggi.Last())
        Finally
            Esci(principale)
        End Try

        ' Only the rows with a numeric barcode, the sunglasses told apart from the spectacles.
        Assert.AreEqual("889652123456|Gucci|GG0010O|53 - 18|18|VISTA|GG0010O-001|120.5|250.0" & vbLf & "889652654321|Gucci|GG0020S|55 - 17|17|SOLE|GG0020S-002|140.0|290.0",
                        Sqlite("Upgrade.mdb", "SELECT CODBAR,Linea,Modello,Calibro,Ponte,Tipologia,CODEST,PrezzoA,PrezzoV FROM Kering ORDER BY CODBAR"))
        ' Columns are joined with |; the Diesse row shows the CSV columns mapped and the comma
        ' decimal converted.
        Assert.AreEqual("8033000111222|Diesse|DS100 - C1 (Ovale)|Blu|50|19|140|VISTA|DS100-C1|45.5|99.0",
                        Sqlite("Upgrade.mdb", "SELECT CODBAR,Linea,Modello,Colore,Calibro,Ponte,Asta,Tipologia,CODEST,PrezzoA,PrezzoV FROM Diesse"))
        ' Listini holds both suppliers' rows together, told apart by Fornitore; rows are joined
        ' with a line feed.
        Assert.AreEqual("Diesse|8033000111222|45.5" & vbLf & "Kering|889652123456|120.5" & vbLf & "Kering|889652654321|140.0",
                        Sqlite("Upgrade.mdb", "SELECT Fornitore,CODBAR,PrezzoA FROM Listini ORDER BY Fornitore,CODBAR"))
        ' Each imported supplier gets today's date in DateListini, written as yyyyMMdd.
        Assert.AreEqual("Diesse|" & Date.Today.ToString("yyyyMMdd") & vbLf & "Kering|" & Date.Today.ToString("yyyyMMdd"),
                        Sqlite("Database.mdb", "SELECT Listino,Data FROM DateListini ORDER BY Listino"))
    End Sub

    ' Marchon's list comes as an Access file holding a Marchon table; once imported, the page shows
    ' its date when the form is opened again, and Elimina Listino Caricato takes it away.
    <Test>
    Public Sub AggiornamentoListiniMarchonDaAccessPoiEliminato()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim marchon As String = Path.Combine(NuovaCartella(), "Marchon.mdb")
        ' The supplier's file is created with the same helper that reads the databases: one
        ' Marchon table with one priced row.
        Sqlite(marchon, "CREATE TABLE Marchon (ID INTEGER PRIMARY KEY AUTOINCREMENT, CODBAR TEXT, Linea TEXT, Modello TEXT, Calibro TEXT, Ponte TEXT, Asta TEXT, Colore TEXT, Tipologia TEXT, CODEST TEXT, PrezzoA DOUBLE, PrezzoV DOUBLE, Fornitore TEXT);" &
               "INSERT INTO Marchon (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('883121987654','Calvin Klein','CK5390','52','17','140','Nero','VISTA','CK5390-001',55.5,119,'Marchon')")
        ' The stored password is set first, so the box answered with an empty text by the timer
        ' does not hold up the test.
        Sqlite("Database.mdb", "UPDATE PermessoListini SET PassList='TORVALIO33' WHERE ID=1")
        Dim risposte As Timer = Rispondi("")
        Try
            Premi(principale, "AggiornamentoListiniToolStripMenuItem")
            Dim form As Form = Modulo("AggiornamentoListini")
            Importa(form, "TabPage4", "BackgroundWorker4", marchon, "Button96", "TextBox52", "Button97")
            Assert.AreEqual("Listini Marchon Aggiornati!", messaggi.Last())
            Assert.AreEqual("Marchon|883121987654|CK5390|55.5|119.0", Sqlite("Upgrade.mdb", "SELECT Fornitore,CODBAR,Modello,PrezzoA,PrezzoV FROM Listini"))
            ' Closed and reopened so that Label5 is read as the form loads it, not as left by the
            ' import.
            form.Close()

            Premi(principale, "AggiornamentoListiniToolStripMenuItem")
            form = Modulo("AggiornamentoListini")
            Attendi(Function() form.Visible)
            ' The import date is shown as today in parentheses, e.g. (2025/03/01) for the first of
            ' March 2025.
            Assert.AreEqual(Date.Today.ToString("(yyyy/MM/dd)"), Casella(form, "Label5").Text)
            CType(Casella(form, "TabControl1"), TabControl).SelectedTab = Casella(form, "TabPage4")
            ' The page's worker loads its data on entering the page; Button80 is clicked only
            ' after it has finished.
            AttendiLavoro(Casella(form, "BackgroundWorker4"), 200)
            CType(Casella(form, "Button80"), Button).PerformClick()
            Assert.AreEqual("(Mai)", Casella(form, "Label5").Text)
        Finally
            risposte.Stop()
            Esci(principale)
        End Try
        ' After Elimina Listino Caricato, Listini holds no row and Marchon's date is reset to
        ' 00000000 rather than removed.
        Assert.AreEqual("0", Sqlite("Upgrade.mdb", "SELECT count(*) FROM Listini"))
        Assert.AreEqual("00000000", Sqlite("Database.mdb", "SELECT Data FROM DateListini WHERE Listino='Marchon'"))
    End Sub

    ' LuxOttica's fixed-width .dat (a header line, then one line an item): the line codes named,
    ' Persol's barcodes without their leading zero; in Listini only the lines the file holds are
    ' replaced, the others kept. Cancella Tutti i Listini then empties Listini and the dates.
    <Test>
    Public Sub AggiornamentoListiniLuxotticaSostituisceSoloLeLineeDelFilePoiCancellaTutto()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim lux As String = Path.Combine(NuovaCartella(), "Lux.dat")
        ' Each field is padded to its width, so offsets are: code 0, 9 and 13, barcode 19, type
        ' 45, 5021145 at 67, purchase price 86, sale price 94. The assertion expects 0PO3092 to
        ' become Persol 3092, 0805367200001 to lose its zero, 09550 to read 95.5 and 19900 to read
        ' 199.0.
        Dim riga As String = "0PO3092".PadRight(9) & "50".PadRight(4) & "901   " & "0805367200001".PadRight(26) & "VISTA".PadRight(22) & "5021145".PadRight(19) & "09550".PadRight(8) & "19900 "
        File.WriteAllLines(lux, {"LISTINO LUXOTTICA", riga})
        ' Two rows already in Listini for LuxOttica: a Persol one and a Vogue one. Only Vogue, a
        ' line the file lacks, must survive the import.
        Sqlite("Upgrade.mdb", "INSERT INTO Listini (CODBAR,Linea,Modello,PrezzoA,Fornitore) VALUES ('805367100001','Persol','PO2000',80,'LuxOttica'),('805367300003','Vogue','VO5000',40,'LuxOttica')")
        Sqlite("Database.mdb", "UPDATE PermessoListini SET PassList='TORVALIO33' WHERE ID=1")
        Dim risposte As Timer = Rispondi("")
        Try
            Premi(principale, "AggiornamentoListiniToolStripMenuItem")
            Dim form As Form = Modulo("AggiornamentoListini")
            Importa(form, "TabPage1", "BackgroundWorker1", lux, "Button3", "TextBox5", "Button1")
            Assert.AreEqual("Listini LuxOttica Aggiornati!", messaggi.Last())
            ' The old Persol row PO2000 is gone, replaced by the file's; Vogue keeps its empty
            ' columns and its missing sale price.
            Assert.AreEqual("805367200001|Persol|3092|50|21|145|901|VISTA|95.5|199.0" & vbLf & "805367300003|Vogue|VO5000||||||40.0|",
                            Sqlite("Upgrade.mdb", "SELECT CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,PrezzoA,PrezzoV FROM Listini ORDER BY Linea"))

            ' The confirmation is answered Yes.
            CType(Casella(form, "TabControl1"), TabControl).SelectedTab = Casella(form, "TabPage19")
            ' Button73 on TabPage19 is Cancella Tutti i Listini.
            CType(Casella(form, "Button73"), Button).PerformClick()
            Assert.AreEqual("Listini Cancellati!", messaggi.Last())
            Assert.AreEqual("(Mai)", Casella(form, "Label4").Text)
        Finally
            risposte.Stop()
            Esci(principale)
        End Try
        Assert.AreEqual("0", Sqlite("Upgrade.mdb", "SELECT count(*) FROM Listini"))
        ' The LuxOttica date row is kept with 00000000, while Listini is emptied.
        Assert.AreEqual("LuxOttica|00000000", Sqlite("Database.mdb", "SELECT Listino,Data FROM DateListini"))
    End Sub

    ' The fixed-width lists of LookOcchiali, Safilo, Marcolin, Oakley and LuxOttica, each with an
    ' article whose line ends before its prices: that line is passed over, the next one imported.
    <Test>
    Public Sub AggiornamentoListiniTracciatiFissiSaltanoLaRigaSenzaPrezzi()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim cartella As String = NuovaCartella()
        Dim look As String = Path.Combine(cartella, "Look.txt")
        ' In each file the first article's line is trimmed after its last field before the prices,
        ' so Tracciato leaves nothing where they would be. The second article carries them, e.g.
        ' 00004550 and 00009900, expected as 45.5 and 99.0.
        File.WriteAllLines(look, {Tracciato(0, "LK200-C2", 19, "8050000000024", 32, "LK200", 46, "AVANA", 67, "52", 70, "18", 72, "145", 77, "LKV"),
                                  Tracciato(0, "LK100-C1", 19, "8050000000017", 32, "LK100", 46, "NERO", 67, "50", 70, "20", 72, "140", 77, "LKV", 83, "00004550", 91, "00009900")})
        Dim safilo As String = Path.Combine(cartella, "Safilo.saf")
        ' The Safilo and LuxOttica files begin with a header line; the others start straight with
        ' items.
        File.WriteAllLines(safilo, {"LISTINO SAFILO",
                                    Tracciato(19, "805000000010", 32, "SF300", 52, "AVANA", 67, "53", 69, "18", 71, "140", 77, "CARRER"),
                                    Tracciato(19, "805000000003", 32, "SF200", 52, "NERO", 67, "51", 69, "19", 71, "145", 77, "CARRER", 83, "00006000", 91, "00012900", 99, "V")})
        Dim marcolin As String = Path.Combine(cartella, "Marcolin.txt")
        File.WriteAllLines(marcolin, {Tracciato(0, "MA5002-C2", 19, "8050000000055", 46, "MA500", 52, "BLU", 67, "54", 69, "17", 71, "140", 74, "V", 77, "MA"),
                                      Tracciato(0, "MA5001-C1", 19, "8050000000048", 46, "MA500", 52, "GRIGIO", 67, "54", 69, "17", 71, "140", 74, "V", 77, "MA", 83, "00003000", 91, "00007900")})
        Dim oakley As String = Path.Combine(cartella, "Oakley.dat")
        ' The expected result for the priced Oakley line is 80.5 and 160.0.
        File.WriteAllLines(oakley, {Tracciato(13, "OX8047", 20, "888392000002", 32, "OX8047", 45, "OAKLEY", 52, "NERO", 67, "18", 69, "55", 71, "139"),
                                    Tracciato(13, "OX8046", 20, "888392000001", 32, "OX8046", 45, "OAKLEY", 52, "NERO", 67, "18", 69, "55", 71, "139", 83, "000080", 90, "50001600")})
        Dim lux As String = Path.Combine(cartella, "Lux.dat")
        File.WriteAllLines(lux, {"LISTINO LUXOTTICA",
                                 Tracciato(0, "0PO3093", 9, "52", 13, "902", 19, "0805367200002", 45, "VISTA", 67, "52", 69, "20", 71, "145"),
                                 Tracciato(0, "0PO3092", 9, "50", 13, "901", 19, "0805367200001", 45, "VISTA", 67, "50", 69, "21", 71, "145", 86, "09550", 94, "19900")})
        Sqlite("Database.mdb", "UPDATE PermessoListini SET PassList='TORVALIO33' WHERE ID=1")
        Dim risposte As Timer = Rispondi("")
        Try
            Premi(principale, "AggiornamentoListiniToolStripMenuItem")
            Dim form As Form = Modulo("AggiornamentoListini")
            Importa(form, "TabPage21", "BackgroundWorker20", look, "Button100", "TextBox55", "Button101")
            Assert.AreEqual("Listini LookOcchiali Aggiornati!", messaggi.Last())
            Importa(form, "TabPage3", "BackgroundWorker2", safilo, "Button6", "TextBox9", "Button7")
            Assert.AreEqual("Listini Safilo Aggiornati!", messaggi.Last())
            Importa(form, "TabPage2", "BackgroundWorker3", marcolin, "Button11", "TextBox11", "Button13")
            Assert.AreEqual("Listini Marcolin Aggiornati!", messaggi.Last())
            Importa(form, "TabPage20", "BackgroundWorker19", oakley, "Button74", "TextBox51", "Button75")
            Assert.AreEqual("Listini Oakley Aggiornati!", messaggi.Last())
            ' LuxOttica runs last on TabPage1, the same page the previous test used for its single
            ' file.
            Importa(form, "TabPage1", "BackgroundWorker1", lux, "Button3", "TextBox5", "Button1")
            Assert.AreEqual("Listini LuxOttica Aggiornati!", messaggi.Last())
        Finally
            risposte.Stop()
            Esci(principale)
        End Try
        ' One row for each supplier, always the priced second article, proving every unpriced line
        ' was skipped without stopping the import.
        Assert.AreEqual("LookOcchiali|8050000000017|45.5|99.0" & vbLf & "LuxOttica|805367200001|95.5|199.0" & vbLf & "Marcolin|8050000000048|30.0|79.0" & vbLf & "Oakley|888392000001|80.5|160.0" & vbLf & "Safilo|805000000003|60.0|129.0",
                        Sqlite("Upgrade.mdb", "SELECT Fornitore,CODBAR,PrezzoA,PrezzoV FROM Listini ORDER BY Fornitore"))
    End Sub

    ' Merce > Sfoglia Listini lists Listini, by supplier, in the table's columns.
    <Test>
    Public Sub SfogliaListiniMostraIListiniDeiFornitori()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        ' Rows go straight into Listini, Kering before Diesse, without any import.
        Sqlite("Upgrade.mdb", "INSERT INTO Listini (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES " &
               "('889652123456','Gucci','GG0010O','53','18','145','Nero','VISTA','GG0010O-001',120.5,250,'Kering')," &
               "('8033000111222','Diesse','DS100','50','19','140','Blu','VISTA','DS100-C1',45.5,99,'Diesse')")
        Try
            Premi(principale, "SfogliaListiniToolStripMenuItem")
            Dim griglia As DataGridView = Casella(Modulo("SfogliaListini"), "DataGridView1")
            ' Columns 12, 1, 9 and 10 carry supplier, barcode, supplier code and purchase price,
            ' shown with a comma decimal. Diesse is listed first although inserted second.
            Assert.AreEqual({"Diesse|8033000111222|DS100-C1|45,5", "Kering|889652123456|GG0010O-001|120,5"},
                            griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells(12).Value, r.Cells(1).Value, r.Cells(9).Value, r.Cells(10).Value)).ToArray())
            ' Opening the browser must show no message at all.
            Assert.AreEqual({}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A page's site is loaded by its worker when the page is entered: the worker is let finish, the
    ' file chosen in the dialog (answered with the path given) and imported.
    Private Shared Sub Importa(ByVal form As Form, ByVal pagina As String, ByVal lavoro As String, ByVal percorso As String, ByVal scegli As String, ByVal percorsoScelto As String, ByVal importa As String)
        ' Entering the page starts its worker; selecting it again when already selected would not.
        CType(Casella(form, "TabControl1"), TabControl).SelectedTab = Casella(form, pagina)
        ' The page's worker must finish before a file is chosen.
        AttendiLavoro(Casella(form, lavoro), 200)
        ' The dialog opens on this name, and the Rispondi timer presses Open on it, so a timer
        ' must be running here.
        CType(Casella(form, "OpenFileDialog1"), OpenFileDialog).FileName = percorso
        CType(Casella(form, scegli), Button).PerformClick()
        ' The chosen path copied into the page's box is the sign that the dialog was answered.
        Assert.AreEqual(percorso, Casella(form, percorsoScelto).Text)
        CType(Casella(form, importa), Button).PerformClick()
    End Sub

    ' A fresh folder for the suppliers' files.
    Private Shared Function NuovaCartella() As String
        ' Always the same folder under the program's start path, deleted with its contents, so a
        ' second call in one test would erase the first call's files.
        NuovaCartella = Path.Combine(Application.StartupPath, "Listini")
        If Directory.Exists(NuovaCartella) Then Directory.Delete(NuovaCartella, True)
        Directory.CreateDirectory(NuovaCartella)
    End Function

    ' A fixed-width line: each text written at its offset, on spaces.
    Private Shared Function Tracciato(ByVal ParamArray campi As Object()) As String
        ' A 120-space buffer: a field past 120 characters makes CopyTo throw, and an odd count of
        ' arguments runs past the array.
        Dim riga As Char() = New String(" "c, 120).ToCharArray()
        ' Arguments go in pairs, offset then text; a later field overwrites an earlier one where
        ' they overlap.
        For i As Integer = 0 To campi.Length - 1 Step 2
            CStr(campi(i + 1)).CopyTo(0, riga, CInt(campi(i)), CStr(campi(i + 1)).Length)
        Next
        ' Trailing spaces are dropped, so Tracciato(0, "AB", 5, "C") gives "AB   C", and a line
        ' built without prices simply ends before them.
        Return New String(riga).TrimEnd()
    End Function

    Private Shared Sub Riga(ByVal foglio As NPOI.SS.UserModel.ISheet, ByVal numero As Integer, ByVal ParamArray valori As Object())
        Dim riga As NPOI.SS.UserModel.IRow = foglio.CreateRow(numero)
        For i As Integer = 0 To valori.Length - 1
            ' Strings become text cells and anything else a numeric cell through CDbl, each at the
            ' column of its position.
            If TypeOf valori(i) Is String Then riga.CreateCell(i).SetCellValue(CStr(valori(i))) Else riga.CreateCell(i).SetCellValue(CDbl(valori(i)))
        Next
    End Sub

    ' A timer that answers the input box (a plain form with a box and OK) with valore, and the file
    ' dialogs with their Open button, on the file name the test gave them.
    Private Shared Function Rispondi(ByVal valore As String) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' A snapshot is iterated, since closing a box changes
                                   ' Application.OpenForms during the loop.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Not f.Visible Then Continue For
                                       ' A box is recognised as a plain Form, not a subclass,
                                       ' holding a TextBox. Its first box gets the value, and
                                       ' setting DialogResult closes it as OK.
                                       If f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox).Any() Then
                                           f.Controls.OfType(Of TextBox).First().Text = valore
                                           f.DialogResult = DialogResult.OK
                                       ElseIf f.GetType().FullName.EndsWith("DialogForm") Then
                                           RispondiDialogo(f)
                                       End If
                                   Next
                               End Sub
        ' The timer runs until the caller stops it, answering every later box and dialog with the
        ' same value, so each test stops it before or in its Finally.
        timer.Start()
        Return timer
    End Function

End Class
