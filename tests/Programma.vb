Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports NUnit.Framework

' What the tests share to drive the programs: their default forms, controls and handlers reached by name,
' the message boxes and dialogs answered, the databases made from the schemas and read in this process
' through SQLite's own library, the stand-ins' scripts.
' The runner is started from the test output folder, so Application.StartupPath is that folder.
Friend Module Programma

    ' A folder or file of the source tree, above the test output folder (tests/bin/<configuration>/net48).
    Function Radice(ByVal ParamArray parti As String()) As String
        Return Path.GetFullPath(Path.Combine({Application.StartupPath, "..", "..", "..", ".."}.Concat(parti).ToArray()))
    End Function

    ' The program's default instance of a form (My.Forms), as the program's code reaches it.
    Function Modulo(ByVal nome As String) As Form
        Return Moduli().GetType().GetProperty(nome).GetValue(Moduli())
    End Function

    ' The default instance dropped: the next use makes a new one, as My.Forms does after a form is disposed.
    Sub AzzeraModulo(ByVal nome As String)
        Moduli().GetType().GetProperty(nome).SetValue(Moduli(), Nothing)
    End Sub

    Private Function Moduli() As Object
        Return GetType(Standard.Principale).Assembly.GetType("Standard.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
    End Function

    ' The form's default instance, opened as Principale opens it (MdiParent = Principale, Show). Where
    ' Principale itself is not on screen (its start-up has not run), the child's Load and Shown, which
    ' the screen would raise, are raised here.
    Function Apri(ByVal nome As String) As Form
        Dim form As Form = Modulo(nome)
        form.MdiParent = Modulo("Principale")
        form.Show()
        If form.MdiParent.Visible Then
            Application.DoEvents()
        Else
            Solleva(form, "OnLoad")
            Solleva(form, "OnShown")
        End If
        Return form
    End Function

    ' One of a control's events raised through its On... method (a form's OnLoad, OnShown, a grid's
    ' OnCellClick ...), as the screen raises it, with argomenti (EventArgs.Empty when none).
    Sub Solleva(ByVal controllo As Control, ByVal evento As String, Optional ByVal argomenti As EventArgs = Nothing)
        argomenti = If(argomenti, EventArgs.Empty)
        controllo.GetType().GetMethod(evento, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {argomenti.GetType()}, Nothing).Invoke(controllo, {argomenti})
    End Sub

    ' A control, menu item, component or field of the form, by its name.
    Function Casella(ByVal form As Form, ByVal nome As String) As Object
        Dim proprieta As PropertyInfo = form.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If proprieta Is Nothing Then Return form.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(form)
        Return proprieta.GetValue(form)
    End Function

    ' A handler of the form (Button1_Click ...), called as its control calls it.
    Sub Chiama(ByVal form As Form, ByVal nome As String)
        form.GetType().GetMethod(nome, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ' Pumps the forms' messages until fatto() holds; the test fails if it has not come in a minute.
    Sub Attendi(ByVal fatto As Func(Of Boolean))
        For i As Integer = 1 To 3000
            Application.DoEvents()
            If fatto() Then Exit Sub
            Threading.Thread.Sleep(20)
        Next
        Assert.Fail("timed out")
    End Sub

    ' Pumps the forms' messages while the BackgroundWorker works, at most volte times 50 ms.
    Sub AttendiLavoro(ByVal lavoro As BackgroundWorker, ByVal volte As Integer)
        For i As Integer = 1 To volte
            Application.DoEvents()
            If Not lavoro.IsBusy Then Exit Sub
            Threading.Thread.Sleep(50)
        Next
    End Sub

    ' A timer, started, that every 100 ms records the message boxes shown in messaggi and answers them:
    ' domanda to a question (its text ends in "?"), OK to a notice. The test stops it.
    Function RispondiMessaggi(ByVal messaggi As List(Of String), ByVal domanda As DialogResult) As Timer
        Risposta = domanda
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           Dim campo As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                           Dim testo As String = If(campo Is Nothing, f.Text, campo.GetValue(f))
                                           messaggi.Add(testo)
                                           f.DialogResult = If(testo.EndsWith("?"), Risposta, DialogResult.OK)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' The answer that the timer of RispondiMessaggi gives to a question.
    Private Risposta As DialogResult
    ' The timer of Accedi, stopped by Esci.
    Private Risponditore As Timer

    ' The main form as the program shows it, until its Shown has run (it sets TextBoxStep23 near its end, in one go).
    Function Avvia() As Form
        Dim principale As Form = Modulo("Principale")
        principale.Show()
        Attendi(Function() Casella(principale, "TextBoxStep23").Text = "1")
        Return principale
    End Function

    ' InsUtente filled in and saved (SALVA); it closes itself when the user is made.
    Sub NuovoUtente(ByVal form As Form, ByVal nome As String, ByVal password As String, ByVal ruolo As String)
        Attendi(Function() form.Visible)
        Casella(form, "TextBox1").Text = nome
        Casella(form, "TextBox3").Text = password
        Casella(form, "TextBox4").Text = password
        Dim ruoli As ComboBox = Casella(form, "ComboBox1")
        ruoli.SelectedIndex = ruoli.Items.IndexOf(ruolo)
        CType(Casella(form, "Button1"), Button).PerformClick()
        Attendi(Function() Not form.Visible)
    End Sub

    ' The program closed as its user closes it; the question about a backup copy is answered No.
    Sub Chiudi(ByVal principale As Form)
        Risposta = DialogResult.No
        principale.Close()
        Attendi(Function() principale.IsDisposed)
    End Sub

    ' A menu item of the form clicked, as its user clicks it.
    Sub Premi(ByVal form As Form, ByVal voce As String)
        CType(Casella(form, voce), ToolStripMenuItem).PerformClick()
    End Sub

    ' The program started on fresh databases as a shop starts it the first time, its administrator
    ' (Mario, password prova1) made through InsUtente as the start asks, so the menus are open and
    ' the user is logged in. From the start on, the message boxes are recorded in messaggi and
    ' answered: domanda to a question, OK to a notice. Esci ends it.
    Function Accedi(ByVal messaggi As List(Of String), Optional ByVal domanda As DialogResult = DialogResult.Yes) As Standard.Principale
        For Each db As String In {"Database", "Upgrade", "FTPADB", "Prontuario"}
            CreaDatabase(db)
        Next
        File.Delete(Path.Combine(Application.StartupPath, "Error.log"))
        AzzeraModulo("Principale")
        Risponditore = RispondiMessaggi(messaggi, domanda)
        Dim principale As Form = Avvia()
        NuovoUtente(Modulo("InsUtente"), "Mario", "prova1", "Amministratore")
        Risposta = domanda
        messaggi.Clear()
        Return principale
    End Function

    ' The program of Accedi closed (the backup question answered No), its message boxes no longer
    ' answered, and its default instance dropped for the next test.
    Sub Esci(ByVal principale As Form)
        Try
            If Not principale.IsDisposed Then Chiudi(principale)
        Finally
            Risponditore.Stop()
            AzzeraModulo("Principale")
            ' The closed forms finalized now, while nothing else draws: libgdiplus frees fonts unsafely
            ' when its finalizer runs beside the next start's new forms (a double free that aborts Mono).
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    ' The program started on fresh databases and logged in; on MariaDB after the switch when remota.
    Function AccediSu(ByVal messaggi As List(Of String), ByVal remota As Boolean) As Form
        Dim principale As Form = Accedi(messaggi)
        If remota Then
            PassaAMySql(principale)
            messaggi.Clear()
        End If
        Return principale
    End Function

    ' The switch to the MySQL mode through Opzioni > Server Remoto (ServerRemoto's own code), on a
    ' remote database made afresh from the shipped schemas (MariaDB of stubs/mariadb, 127.0.0.1,
    ' contabilita, ottica/ottica): the row that IDENTIFICA and ATTIVA write (InsNuovo), then MODIFICA,
    ' answered Yes, which turns the z forms on. The licence keeps the menu item and ATTIVA locked
    ' here, so the form is opened as the item opens it and the test begins behind that check.
    Sub PassaAMySql(ByVal principale As Form)
        Using cn As New MySql.Data.MySqlClient.MySqlConnection("Data Source=127.0.0.1;User=ottica;Password=ottica;")
            cn.Open()
            For Each db As String In {"contabilita", "fattureonline", "rol", "ecommerce"}
                Call New MySql.Data.MySqlClient.MySqlCommand("DROP DATABASE IF EXISTS " & db, cn).ExecuteNonQuery()
            Next
        End Using
        EseguiStub("mariadb", "start")
        Dim domanda As DialogResult = Risposta
        Risposta = DialogResult.Yes
        Dim remoto As Form = Apri("ServerRemoto")
        For Each valore As String() In {New String() {"TextBox1", "127.0.0.1"}, New String() {"TextBox2", "contabilita"}, New String() {"TextBox3", "ottica"}, New String() {"TextBox4", "ottica"}}
            Casella(remoto, valore(0)).Text = valore(1)
        Next
        remoto.GetType().GetMethod("InsNuovo", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(remoto, Nothing)
        remoto.Close()
        remoto = Apri("ServerRemoto")
        Solleva(Casella(remoto, "Button4"), "OnClick")
        remoto.Close()
        Risposta = domanda
    End Sub

    ' The database nome.mdb beside the program, made anew from nome.sql beside the sources.
    Sub CreaDatabase(ByVal nome As String)
        File.Delete(Path.Combine(Application.StartupPath, nome & ".mdb"))
        Sqlite(nome & ".mdb", File.ReadAllText(Radice("002_Standard", "src", nome & ".sql")))
    End Sub

    ' SQL run on a database of the MariaDB of the tests: the MySQL mode's contabilita, unless another is named.
    Sub MySqlEsegui(ByVal sql As String, Optional ByVal database As String = "contabilita")
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(ServerMySql(database))
            cn.Open()
            Call New MySql.Data.MySqlClient.MySqlCommand(sql, cn).ExecuteNonQuery()
        End Using
    End Sub

    ' The rows of a query on that database, a line each, their columns joined by |.
    Function MySqlLeggi(ByVal sql As String, Optional ByVal database As String = "contabilita") As String
        Dim righe As New List(Of String)
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(ServerMySql(database))
            cn.Open()
            Using r As MySql.Data.MySqlClient.MySqlDataReader = New MySql.Data.MySqlClient.MySqlCommand(sql, cn).ExecuteReader()
                While r.Read()
                    righe.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(c) r(c).ToString())))
                End While
            End Using
        End Using
        Return String.Join(vbLf, righe)
    End Function

    Private Function ServerMySql(ByVal database As String) As String
        Return "Data Source=127.0.0.1;Database=" & database & ";User=ottica;Password=ottica;Convert Zero Datetime=True"
    End Function

    ' SQL run on the storage of a test: that remote database when remoto, else Database.mdb.
    Sub EseguiSu(ByVal remoto As Boolean, ByVal sql As String)
        If remoto Then MySqlEsegui(sql) Else Sqlite("Database.mdb", sql)
    End Sub

    ' A query's rows on the storage of a test, as MySqlLeggi or sqlite3 give them.
    Function LeggiSu(ByVal remoto As Boolean, ByVal sql As String) As String
        Return If(remoto, MySqlLeggi(sql), Sqlite("Database.mdb", sql))
    End Function

    ' The statements of comando run in turn on the database db beside the program, in this process through
    ' SQLite's library (the one Mono.Data.Sqlite uses): the rows they give as the sqlite3 shell prints them,
    ' a line each, the columns' text joined by |, trimmed. A statement that fails fails the test.
    Function Sqlite(ByVal db As String, ByVal comando As String) As String
        Dim cn As IntPtr, istruzione As IntPtr, resto As IntPtr
        Dim righe As New List(Of String)
        Assert.AreEqual(0, sqlite3_open(Text.Encoding.UTF8.GetBytes(Path.Combine(Application.StartupPath, db) & vbNullChar), cn), db)
        Dim testo As IntPtr = Marshal.StringToHGlobalUni(comando)
        Try
            sqlite3_busy_timeout(cn, 10000)
            resto = testo
            While Marshal.ReadInt16(resto) <> 0
                Assert.AreEqual(0, sqlite3_prepare16_v2(cn, resto, -1, istruzione, resto), Marshal.PtrToStringUni(sqlite3_errmsg16(cn)) & ": " & comando)
                If istruzione = IntPtr.Zero Then Continue While
                Dim esito As Integer = sqlite3_step(istruzione)
                While esito = 100
                    righe.Add(String.Join("|", Enumerable.Range(0, sqlite3_column_count(istruzione)).Select(Function(c) Marshal.PtrToStringUni(sqlite3_column_text16(istruzione, c)))))
                    esito = sqlite3_step(istruzione)
                End While
                sqlite3_finalize(istruzione)
                Assert.AreEqual(101, esito, Marshal.PtrToStringUni(sqlite3_errmsg16(cn)) & ": " & comando)
            End While
        Finally
            Marshal.FreeHGlobal(testo)
            sqlite3_close(cn)
        End Try
        Return String.Join(vbLf, righe).Trim()
    End Function

    Private Declare Function sqlite3_open Lib "sqlite3" (ByVal nome As Byte(), ByRef cn As IntPtr) As Integer
    Private Declare Function sqlite3_busy_timeout Lib "sqlite3" (ByVal cn As IntPtr, ByVal ms As Integer) As Integer
    Private Declare Function sqlite3_prepare16_v2 Lib "sqlite3" (ByVal cn As IntPtr, ByVal testo As IntPtr, ByVal byte_ As Integer, ByRef istruzione As IntPtr, ByRef resto As IntPtr) As Integer
    Private Declare Function sqlite3_step Lib "sqlite3" (ByVal istruzione As IntPtr) As Integer
    Private Declare Function sqlite3_column_count Lib "sqlite3" (ByVal istruzione As IntPtr) As Integer
    Private Declare Function sqlite3_column_text16 Lib "sqlite3" (ByVal istruzione As IntPtr, ByVal colonna As Integer) As IntPtr
    Private Declare Function sqlite3_finalize Lib "sqlite3" (ByVal istruzione As IntPtr) As Integer
    Private Declare Function sqlite3_errmsg16 Lib "sqlite3" (ByVal cn As IntPtr) As IntPtr
    Private Declare Function sqlite3_close Lib "sqlite3" (ByVal cn As IntPtr) As Integer

    ' What stampa prints, as PDF files: the cups-pdf printer (stubs/print/setup) set to write in a fresh
    ' folder once the jobs still queued have gone out, stampa run with each print preview printed and
    ' closed through its own buttons, as a user does, then the PDFs, once quanti have come and the
    ' queue is empty again (a minute at most each).
    Function StampaPdf(ByVal stampa As Action, Optional ByVal quanti As Integer = 1) As String()
        CodaVuota()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Stampe")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        EseguiStub("print", "setup", """" & cartella & """")
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "PrintPreviewDialog" AndAlso f.Visible Then
                                           Dim pulsanti As ToolStripItemCollection = f.Controls.OfType(Of ToolStrip)().Single().Items
                                           pulsanti("Stampa").PerformClick()
                                           pulsanti("Chiudi").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            stampa()
        Finally
            timer.Stop()
        End Try
        Dim pdf As String() = {}
        For i As Integer = 1 To 300
            pdf = Directory.GetFiles(cartella, "*.pdf", SearchOption.AllDirectories)
            If pdf.Length >= quanti Then Exit For
            Threading.Thread.Sleep(200)
        Next
        CodaVuota()
        Threading.Thread.Sleep(500)
        Return Directory.GetFiles(cartella, "*.pdf", SearchOption.AllDirectories)
    End Function

    ' The text of a PDF as pdftotext -layout gives it (its pages parted by form feeds).
    Function TestoPdf(ByVal pdf As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8})
            TestoPdf = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Function

    ' Waits until the printer's queue is empty (CUPS's active jobs, asked through libcups as lpstat -o asks).
    Sub CodaVuota()
        For i As Integer = 1 To 300
            Dim lavori As IntPtr
            Dim quanti As Integer = cupsGetJobs(lavori, Nothing, 0, 0)
            cupsFreeJobs(quanti, lavori)
            If quanti = 0 Then Exit Sub
            Threading.Thread.Sleep(200)
        Next
    End Sub

    <DllImport("libcups")>
    Private Function cupsGetJobs(ByRef lavori As IntPtr, ByVal stampante As String, ByVal miei As Integer, ByVal quali As Integer) As Integer
    End Function
    Private Declare Sub cupsFreeJobs Lib "libcups" (ByVal quanti As Integer, ByVal lavori As IntPtr)

    ' A common dialog of Mono's (a DialogForm) closed with OK, as its OK or Open button closes it, a file
    ' dialog on file when one is given. A file dialog is closed without its own close path: that waits
    ' for the thread that draws the pictures of the folder shown, while that thread waits for the form's
    ' thread, so a folder with pictures in it could hang the tests.
    Sub RispondiDialogo(ByVal f As Form, Optional ByVal file As String = Nothing)
        Dim dialogo As Object = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic).GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
        If TypeOf dialogo Is FileDialog Then
            If file IsNot Nothing Then CType(dialogo, FileDialog).FileName = file
            GetType(FileDialog).GetField("disable_form_closed_event", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dialogo, True)
        End If
        f.DialogResult = DialogResult.OK
    End Sub

    ' The item at indice of the form's list picked, as the user picks it: Windows raises
    ' SelectedIndexChanged also when the item picked is the one already selected.
    Sub Scegli(ByVal form As Form, ByVal lista As String, ByVal indice As Integer)
        Dim combo As ComboBox = Casella(form, lista)
        If combo.SelectedIndex <> indice Then
            combo.SelectedIndex = indice
        Else
            Solleva(combo, "OnSelectedIndexChanged")
        End If
    End Sub

    ' The tab pages that hold the control brought to the front, as its user brings them to reach it.
    Sub Davanti(ByVal c As Control)
        Do While c.Parent IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = c
            c = c.Parent
        Loop
    End Sub

    ' The button of the form pressed as its user presses it: the tab pages that hold it brought to
    ' the front first.
    Sub Clicca(ByVal form As Form, ByVal nome As String)
        Dim pulsante As Button = Casella(form, nome)
        Davanti(pulsante)
        Assert.IsTrue(pulsante.Visible AndAlso pulsante.Enabled, nome & " visible")
        pulsante.PerformClick()
    End Sub

    ' A button of the form pressed.
    Sub Clic(ByVal form As Form, ByVal pulsante As String)
        Dim b As Button = Casella(form, pulsante)
        Assert.IsTrue(b.Enabled AndAlso b.Visible, pulsante)
        b.PerformClick()
    End Sub

    ' One row typed into the document's row boxes (quantity, description, unit price, and the VAT
    ' and the discount, none unless given, where the form shows them) with the first unit of
    ' measure, then "Inserisci riga".
    Sub Riga(ByVal form As Form, ByVal quantita As String, ByVal descrizione As String, ByVal prezzo As String, ByVal iva As String, Optional ByVal sconto As String = "0,00")
        Scegli(form, "ComboBox2", 0)
        Casella(form, "TextBox10").Text = quantita
        Casella(form, "TextBox11").Text = descrizione
        Casella(form, "TextBox12").Text = prezzo
        Dim aliquote As ComboBox = Casella(form, "ComboBox3")
        If aliquote.Visible Then aliquote.SelectedIndex = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf(iva)
        Dim casellaSconto As TextBox = Casella(form, "TextBox14")
        If casellaSconto.Visible Then casellaSconto.Text = sconto
        Clic(form, "Button5")
    End Sub

    ' A script of the stand-ins (stubs/cartella/script), run to its end; it must succeed.
    Sub EseguiStub(ByVal cartella As String, ByVal script As String, Optional ByVal argomenti As String = "")
        Using p As Process = Process.Start(New ProcessStartInfo(Radice("stubs", cartella, script), argomenti) With {.UseShellExecute = False})
            p.WaitForExit()
            Assert.AreEqual(0, p.ExitCode, "stubs/" & cartella & "/" & script)
        End Using
    End Sub

    ' A timer that answers the folder dialogs with the folder they propose (OK) and the file
    ' dialogs with the file that file() gives, as a user picks them. The test stops it.
    Function RispondiDialoghi(ByVal file As Func(Of String)) As Timer
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                       Dim apri As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                                       RispondiDialogo(f, If(apri Is Nothing, Nothing, file()))
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

End Module
