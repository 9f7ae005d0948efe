' Builds a Windows Forms window for preparing invoice documents. When shown, it fills its combo
' boxes with fixed code lists and database lists, sets tooltips, and loads the stored PEC
' settings. Database access goes through the shared objConnection: each method opens it if it is
' closed, and the PEC and customer methods close it again before returning. PEC values live in
' TORVALIOOpzioni as one row per Descrizione key with three Stato columns; the Riempi… methods
' read that row and the Save… methods rewrite it. Customer names from Anagrafica fill two combo
' boxes whose item indices line up with the ID array CLIENTE.
Imports System
Imports System.Threading
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports System.Linq
Imports System.IO
Imports System.IO.Pipes
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns and components are declared WithEvents so that methods of this class can handle
    ''' their events with Handles clauses.
    ''' </summary>
    Friend WithEvents Column102 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column99 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column100 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column103 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column104 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column105 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column106 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button75 As System.Windows.Forms.Button



    Function NumeroClienti()
        ' Returns the number of rows in Anagrafica. With no declared return type the result is an
        ' Object holding an Integer. The shared connection is opened if needed and left open
        ' afterwards.
        Dim NRec As Integer = 0, MyCMD As MySqlCommand, MyDataReader As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        sql = "SELECT Count(*) FROM Anagrafica"
        MyCMD = New MySqlCommand(sql, objConnection)
        ' COUNT(*) always yields exactly one row, so a single Read is enough and column 0 holds
        ' the total, 0 for an empty table.
        MyDataReader = MyCMD.ExecuteReader()
        MyDataReader.Read()
        NRec = MyDataReader(0)
        ' The reader must be closed before the connection can run another command, because the
        ' MySQL connector allows only one open reader per connection.
        MyDataReader.Close()
        NumeroClienti = NRec
    End Function

    Private Sub InizializzaDati()

        ' Resets DatiGeneraliNum to 0. The Shown handler calls this before loading the company
        ' header data.
        DatiGeneraliNum = 0

    End Sub
    Function Maius(ByVal KeyAscii As Integer)
        ' Maps lowercase ASCII codes 97 to 122 to uppercase by subtracting 32 and returns every
        ' other code unchanged. For example, 'a' = 97 gives 65 = 'A', while '1' = 49 stays 49. IIf
        ' evaluates both branches, but both are plain arithmetic, so nothing can fail here.
        Dim TastoAscii As Object = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
        Maius = TastoAscii
    End Function

    Private Sub zFatturePA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The database file must sit in the application's startup folder. If it is absent, it is
        ' fetched with TCP00.DownloadFile and saved under the same path.
        If Not File.Exists(Application.StartupPath & "\FTPADB.mdb") Then
            Try
                Dim urlAddress As String = "http://downloads.example/public/Software/FTPADB.mdb.zip"
                Me.TCP00.DownloadFile(urlAddress, Application.StartupPath & "\FTPADB.mdb")
            Catch ex As Exception
                ' Any download failure, whether network or disk, lands here. The message includes
                ' the support numbers taken from two text boxes on Principale, and the form closes
                ' because it cannot work without the file.
                MsgBox("Il File necessario per le FtPA non è installato ed, al momento, non è possibile scaricarlo dalla rete!" & vbCrLf & "Controllare la connesisone ad internet e riprovare." & vbCrLf & "Se il problema persiste contattare il fornitore del software al numero: " & Principale.TextBox3.Text & " oppure " & Principale.TextBox2.Text, MsgBoxStyle.Critical)
                Me.Close()
            End Try
        End If

    End Sub

    Private Sub zFatturePA_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The document grid and the country, currency and other database-backed lists are filled
        ' first. Fixed code lists are then added item by item, and their order matters wherever a
        ' selection is made by index.
        RiempiGrigliaDocumenti()
        RiempiComboIDPaese()
        ComboBox4.Items.Add("SU")
        ComboBox4.Items.Add("SM")

        ComboBox5.Items.Add("LS")
        ComboBox5.Items.Add("LN")

        ComboBox10.Items.Add("CC")
        ComboBox10.Items.Add("TZ")

        ComboBox11.Items.Add("TD01")
        ComboBox11.Items.Add("TD02")
        ComboBox11.Items.Add("TD03")
        ComboBox11.Items.Add("TD04")
        ComboBox11.Items.Add("TD05")
        ComboBox11.Items.Add("TD06")

        RiempiComboDivisa()

        ComboBox13.Items.Add("RT01")
        ComboBox13.Items.Add("RT02")

        Riempicombobox14()

        ComboBox15.Items.Add("NO")
        ComboBox15.Items.Add("SI")
        ' SelectionStart, the caret position in the combo's text, is used as the index. With no
        ' text typed it is 0, so the first entry, "NO", is selected.
        ComboBox15.SelectedIndex = ComboBox15.SelectionStart

        RiempiCombobox16()

        ComboBox18.Items.Add("SC")
        ComboBox18.Items.Add("MG")

        ' The empty first entry lets index 0 stand for "no value". SelectedIndex is then set from
        ' SelectionStart, which is 0, so the combo starts blank.
        ComboBox19.Items.Add("")
        ComboBox19.Items.Add("SC")
        ComboBox19.Items.Add("PR")
        ComboBox19.Items.Add("AB")
        ComboBox19.Items.Add("AC")
        ComboBox19.SelectedIndex = ComboBox19.SelectionStart

        ComboBox20.Items.Add("EAN")
        ComboBox20.Items.Add("SSC")
        ComboBox20.Items.Add("TARIC")
        ComboBox20.Items.Add("CPV")
        ComboBox20.Items.Add("Codice Art Fornitore")
        ComboBox20.Items.Add("Codice Art Cliente")

        ComboBox21.Items.Add("SC")
        ComboBox21.Items.Add("MG")

        ComboBox22.Items.Add("")
        ComboBox22.Items.Add("SI")
        ' As with ComboBox19, the leading empty item means the default selection is blank rather
        ' than "SI".
        ComboBox22.SelectedIndex = ComboBox22.SelectionStart

        ComboBox23.Items.Add("Inserire la tipologia del dato")

        ComboBox29.Items.Add("I")
        ComboBox29.Items.Add("D")
        ComboBox29.Items.Add("S")

        ComboBox30.Items.Add("TP01")
        ComboBox30.Items.Add("TP02")
        ComboBox30.Items.Add("TP03")

        RiempiCombobox31()

        RiempiCombobox61()

        RiempiComboboxNatura()

        ComboBox32.Items.Add("")
        ComboBox32.Items.Add("ZIP")
        ComboBox32.Items.Add("RAR")

        ComboBox33.Items.Add("")
        ComboBox33.Items.Add("TXT")
        ComboBox33.Items.Add("XML")
        ComboBox33.Items.Add("PDF")
        ComboBox33.Items.Add("JPEG")
        ComboBox33.Items.Add("TIFF")
        ComboBox33.Items.Add("DOC")

        riempicombonumerazione()


        ' DatiGeneraliNum is reset before the company data is loaded and the customer lists are
        ' refilled. riempicomboclienti rebuilds both customer combos and the CLIENTE index array
        ' from scratch.
        InizializzaDati()
        CaricaDatiIntestazioneDatiSocietari()
        riempicomboclienti()
        TipTip()
        riempicombonumerazione()
        filtroanno()

        '***** PEC *****
        RiempiCredenzialiPEC()
        ' Both PEC loaders open and close the shared connection themselves, so they can run after
        ' riempicomboclienti has closed it.
        RiempiImpostazioniPEC()
    End Sub

    Private Sub RiempiImpostazioniPEC()
        ' Loads the three ImpostazioniPEC values into TextBox347 to TextBox349. The count query
        ' runs first so that when no row exists the text boxes keep their current contents and no
        ' Read is attempted on an empty result.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim NRec As Integer, MyCMD As MySqlCommand, MyDataReader As MySqlDataReader, sql As Object
        sql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
        MyCMD = New MySqlCommand(sql, objConnection)
        MyDataReader = MyCMD.ExecuteReader()
        MyDataReader.Read()
        NRec = MyDataReader(0)
        MyDataReader.Close()
        If NRec > 0 Then
            sql = "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
            Dim MyCMD1 As New MySqlCommand(sql, objConnection)
            Dim MyDataReader1 As MySqlDataReader = MyCMD1.ExecuteReader()
            MyDataReader1.Read()
            ' Columns map in order, Stato1 to TextBox347, Stato2 to TextBox348 and Stato3 to
            ' TextBox349. SaveImpostazioniPEC writes them back with the same mapping, so the two
            ' methods must change together.
            TextBox347.Text = MyDataReader1(0).ToString
            TextBox348.Text = MyDataReader1(1).ToString
            TextBox349.Text = MyDataReader1(2).ToString
            MyDataReader1.Close()
        End If

        ' Closing here returns the shared connection to its closed state. Later methods depend on
        ' this, since they open it only when it is closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub RiempiCredenzialiPEC()
        ' Loads the CredenzialiPEC row the same way as RiempiImpostazioniPEC. When the key is
        ' missing, TextBox341 to TextBox343 are left untouched.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim NRec As Integer, MyCMD As MySqlCommand, MyDataReader As MySqlDataReader, sql As Object
        sql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
        MyCMD = New MySqlCommand(sql, objConnection)
        MyDataReader = MyCMD.ExecuteReader()
        MyDataReader.Read()
        NRec = MyDataReader(0)
        MyDataReader.Close()
        If NRec > 0 Then
            sql = "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
            Dim MyCMD1 As New MySqlCommand(sql, objConnection)
            Dim MyDataReader1 As MySqlDataReader = MyCMD1.ExecuteReader()
            MyDataReader1.Read()
            ' The text boxes are not filled in numeric order: Stato1 goes to TextBox342, Stato2 to
            ' TextBox343 and Stato3 to TextBox341. SaveCredenzialiPEC uses the same mapping, so
            ' the stored columns round-trip.
            TextBox342.Text = MyDataReader1(0).ToString
            TextBox343.Text = MyDataReader1(1).ToString
            TextBox341.Text = MyDataReader1(2).ToString
            MyDataReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub SaveCredenzialiPEC()
        ' Saves the credentials by deleting any existing CredenzialiPEC rows and then inserting
        ' one fresh row. This keeps at most one row per key, which the loader relies on when it
        ' reads only the first result.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim mycmd As MySqlCommand, mydataadapter As MySqlDataAdapter, sql As Object
        sql = "DELETE FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
        mycmd = New MySqlCommand(sql, objConnection)
        mydataadapter = mycmd.ExecuteScalar

        ' The text box values are bound as parameters rather than concatenated into the SQL, so
        ' quotes or other special characters in them are stored as typed.
        sql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3) VALUES ('CredenzialiPEC',@Stato1,@Stato2,@Stato3)"
        Dim MyCmd1 As New MySqlCommand(sql, objConnection)
        MyCmd1.Parameters.AddWithValue("@Stato1", TextBox342.Text)
        MyCmd1.Parameters.AddWithValue("@Stato2", TextBox343.Text)
        MyCmd1.Parameters.AddWithValue("@Stato3", TextBox341.Text)
        Dim MyDA1 As MySqlDataAdapter = MyCmd1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Credenziali PEC Salvate.", MsgBoxStyle.Information)
    End Sub
    Private Sub SaveImpostazioniPEC()
        ' Works like SaveCredenzialiPEC but for the ImpostazioniPEC key and TextBox347 to
        ' TextBox349. It also deletes and then inserts, leaving exactly one row for the key.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim mycmd As MySqlCommand, mydataadapter As MySqlDataAdapter, sql As Object
        sql = "DELETE FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
        mycmd = New MySqlCommand(sql, objConnection)
        mydataadapter = mycmd.ExecuteScalar

        sql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3) VALUES ('ImpostazioniPEC',@Stato1,@Stato2,@Stato3)"
        Dim MyCmd1 As New MySqlCommand(sql, objConnection)
        MyCmd1.Parameters.AddWithValue("@Stato1", TextBox347.Text)
        MyCmd1.Parameters.AddWithValue("@Stato2", TextBox348.Text)
        MyCmd1.Parameters.AddWithValue("@Stato3", TextBox349.Text)
        Dim MyDA1 As MySqlDataAdapter = MyCmd1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Credenziali PEC Salvate.", MsgBoxStyle.Information)
    End Sub


    Private Sub TipTip()
        ' Delays are in milliseconds: a tip appears after 1 s, stays for 5 s, and takes 0.5 s to
        ' reappear when the pointer moves to another control. ShowAlways lets tips show even when
        ' the form is not the active window.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500
        toolTip1.ShowAlways = True
        'Parte  TEDTRA
        toolTip1.SetToolTip(Me.TextBox3, "Inserire qui il Codice Fiscale del Trasmittente.")
        toolTip1.SetToolTip(Me.TextBox4, "Inserire qui numero progressiovo di invio dei documenti da parte del Trasmittente.")
        toolTip1.SetToolTip(Me.TextBox6, "Inserire qui il codice del destinatario.")
        'Parte cedente prestatore
        toolTip1.SetToolTip(Me.TextBox11, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica) del Cedente Prestatore.")
        toolTip1.SetToolTip(Me.CheckBox4, "il cedente/prestatore è un soggetto che non risiede in Italia ma che, in Italia," & vbCrLf & "dispone di una stabile organizzazione attraverso la quale svolge la propria attività" & vbCrLf & "(cessioni di beni o prestazioni di servizi oggetto di fatturazione)")
        toolTip1.SetToolTip(Me.CheckBox5, "il cedente/prestatore è una società iscritta nel registro delle imprese e come" & vbCrLf & "tale ha l’obbligo di indicare in tutti i documenti anche i dati relativi all’iscrizione" & vbCrLf & "art. 2250 codice civile)")
        toolTip1.SetToolTip(Me.TextBox43, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & vbCrLf & "del Rappresentante Fiscale.")
        ' Parte cessionario committente
        toolTip1.SetToolTip(Me.TextBox56, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & vbCrLf & "del Cessionario Committente.")
        ' Parte terzo intermediario
        toolTip1.SetToolTip(Me.TextBox70, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & vbCrLf & "del Terzo Intermediario.")
        ' Parte soggetto emittente
        toolTip1.SetToolTip(Me.ComboBox10, "indicare 'CC' se la fattura è stata compilata da parte del cessionario/committente," & vbCrLf & "'TZ' se è stata compilata da un soggetto terzo.")
        ' Parte dati generali
        toolTip1.SetToolTip(Me.CheckBox2, "Spuntare se il cedente/prestatore è soggetto a ritenuta a titolo di acconto o a titolo definitivo")
        toolTip1.SetToolTip(Me.CheckBox9, "Spuntare se sulla tipologia di documento/operazione è previsto l’assolvimento dell'imposta" & vbCrLf & "di bollo in ottemperanza all’art. 6, c. 2, del DM 17 giugno 2014")
        toolTip1.SetToolTip(Me.CheckBox12, "va indicato 'SI' se il documento è stato emesso secondo le modalità ex articolo 73.")
        toolTip1.SetToolTip(Me.CheckBox10, "Spuntare se il cedente/prestatore è un soggetto tenuto al versamento del contributo" & vbCrLf & "previdenziale alla propria cassa di categoria o all’INPS (o ad entrambi)")
        toolTip1.SetToolTip(Me.CheckBox11, "Spuntare se si vuole dare evidenza del fatto che sull’importo totale del documento" & vbCrLf & "viene applicato dal cedente/prestatore uno sconto o una maggiorazione")
        ' Parte dati beni/servizi
        toolTip1.SetToolTip(Me.CheckBox25, "Spuntare se si vuole dare evidenza del fatto che l’articolo descritto nella riga di dettaglio" & vbCrLf & "rientra tra quelli codificati secondo tipologie di codifica conosciute" & vbCrLf & "(es. CPV, EAN, TARIC …)")
        toolTip1.SetToolTip(Me.CheckBox22, "Spuntare se sul corrispettivo pattuito relativo al bene/servizio della riga di dettaglio," & vbCrLf & "il cedente/prestatore applica maggiorazioni oppure sconti")
        toolTip1.SetToolTip(Me.CheckBox23, "Spuntare se si vuole dare evidenza di informazioni aggiuntive che il destinatario ha richiesto" & vbCrLf & "di inserire nel documento, da riferire ad ogni singola riga di dettaglio" & vbCrLf & "del documento stesso, aventi utilità di carattere gestionale o di altra natura")
        ' Dati riepilogo ( Esigibilità Iva)
        toolTip1.SetToolTip(Me.ComboBox29, "indica il regime di esigibilità dell’IVA (D:differita o I:immediata S:split payment).")
        ' Dati ordine acquisto
        toolTip1.SetToolTip(Me.CheckBox13, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbCrLf & "a fronte di un ordine di acquisto al quale fa riferimento")
        toolTip1.SetToolTip(Me.TextBox97, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox98, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        ' Dati contratto
        toolTip1.SetToolTip(Me.CheckBox14, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbCrLf & "a fronte di una fornitura/prestazione regolata da un contratto")
        toolTip1.SetToolTip(Me.TextBox100, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox99, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        ' Dati convenzione
        toolTip1.SetToolTip(Me.CheckBox15, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbCrLf & "a fronte di una fornitura/prestazione regolata da una convenzione")
        toolTip1.SetToolTip(Me.TextBox106, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox105, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        ' Dati ricezione
        toolTip1.SetToolTip(Me.CheckBox16, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbCrLf & "a fronte di una fornitura per la quale il destinatario ha previsto una procedura" & vbCrLf & "di ricezione, identificata e registrata sui propri sistemi informativi")
        toolTip1.SetToolTip(Me.TextBox112, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox111, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        ' Dati fattura collegata 
        toolTip1.SetToolTip(Me.CheckBox17, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è collegato" & vbCrLf & "ad una fattura precedentemente emessa (è il caso, ad esempio, delle note di" & vbCrLf & "credito o delle fatture di conguaglio a fronte di precedenti fatture di acconto)")
        toolTip1.SetToolTip(Me.TextBox118, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox117, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        ' Dati SAL 
        toolTip1.SetToolTip(Me.CheckBox18, "Spuntare se il documento rientra nel caso di modalità di fatturazione a stato di avanzamento" & vbCrLf & "lavori (SAL) con fasi definite.")
        ' Dati veicoli
        toolTip1.SetToolTip(Me.CheckBox26, "Spuntare se il documento è relativo ad una cessione intracomunitaria di mezzi di trasporto" & vbCrLf & "nuovi, ex art. 38, comma 4, decreto legge 331/1993, convertito con modificazioni" & vbCrLf & "dalla legge 427/1993")
    End Sub

    Private Sub riempicomboclienti()
        ' Both combos are cleared first, so calling this again rebuilds the lists instead of
        ' appending duplicates.
        ComboBox67.Items.Clear()
        ComboBox68.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        '****CLIENTE
        Dim myCMD As MySqlCommand
        Dim myDataReader As MySqlDataReader
        Dim NRec As Integer
        Dim sql As String
        ' The row count is read before the ordered query so the loop below knows how many rows to
        ' read. It also decides how many entries of CLIENTE are written.
        sql = "SELECT count(*) FROM Anagrafica"
        myCMD = New MySqlCommand(sql, objConnection)
        myDataReader = myCMD.ExecuteReader()
        myDataReader.Read()
        NRec = myDataReader(0)
        myDataReader.Close()
        If NRec > 0 Then
            ' Rows are ordered by company name, then surname and given name. Rows with an empty
            ' company name sort first.
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim MyCMD1 As New MySqlCommand(sql, objConnection)
            Dim MyDataReader1 As MySqlDataReader = MyCMD1.ExecuteReader()
            For i As Integer = 0 To NRec - 1
                MyDataReader1.Read()
                If MyDataReader1(1).ToString <> "" Then
                    ' A row with a company name shows as "Name (Surname Given)", for example "Alfa
                    ' Srl (X Y)". Rows without one show only "Surname Given". Both combos get
                    ' identical text in identical order.
                    ComboBox67.Items.Add(MyDataReader1(1) & " (" & MyDataReader1(2) & " " & MyDataReader1(3) & ")")
                    ComboBox68.Items.Add(MyDataReader1(1) & " (" & MyDataReader1(2) & " " & MyDataReader1(3) & ")")
                Else
                    ComboBox67.Items.Add(MyDataReader1(2) & " " & MyDataReader1(3))
                    ComboBox68.Items.Add(MyDataReader1(2) & " " & MyDataReader1(3))
                End If
                ' CLIENTE(i) stores the Anagrafica ID of the i-th combo entry, so a SelectedIndex
                ' in either combo can be turned back into a customer ID. For example, entry 0 maps
                ' to the ID of the first row in sort order.
                CLIENTE(i) = CInt(MyDataReader1(0))
            Next
            MyDataReader1.Close()
        End If
        ' The connection is closed after the customer lists are built. RiempiCredenzialiPEC and
        ' RiempiImpostazioniPEC, which the Shown handler calls next, reopen it themselves.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


End Class
