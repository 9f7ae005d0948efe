Imports System.IO
Imports System.Net
Imports System.Net.WebClient
Imports System.Xml
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Math
Imports System.Data.OleDb
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form
#Region "Dichiarazione Variabili"
#End Region
#Region "DatiGenerali"
#Region "IDTrasmittente"
    Function NumeroClienti()
        Dim intConta As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql
        strSql = "SELECT Count(*) FROM Anagrafica"
        Dim stmInsert As New MySqlCommand(strSql, objConnection)
        Dim objDataReader As MySqlDataReader = stmInsert.ExecuteReader
        objDataReader.Read()
        intConta = objDataReader(0)
        objDataReader.Close()
        Return intConta
    End Function
#End Region
#Region "DatiGeneraliDocumento"

    Private Sub InizializzaDati()
        DatiGeneraliNum = 0
    End Sub
#End Region
#End Region
#Region "Funzioni MELE-MAIUSCOLE"
    Function Maius(ByVal KeyAscii As Integer)
        Dim chrProv As Object
        chrProv = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
        Return chrProv
    End Function
#End Region

    Private Sub zFatturePA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not System.IO.File.Exists(Application.StartupPath & "\FTPADB.mdb") Then
            Try
                Dim Url As String = "http://downloads.example/public/Software/FTPADB.mdb.zip"
                TCP00.DownloadFile(Url, Application.StartupPath & "\FTPADB.mdb")
            Catch ex As Exception
                MsgBox("Il File necessario per le FtPA non è installato ed, al momento, non è possibile scaricarlo dalla rete!" & vbNewLine & "Controllare la connesisone ad internet e riprovare." & vbNewLine & "Se il problema persiste contattare il fornitore del software al numero: " & Principale.TextBox3.Text & " oppure " & Principale.TextBox2.Text, MsgBoxStyle.Critical)
                Me.Close()
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub FatturePA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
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
        ComboBox15.SelectedIndex = ComboBox15.SelectionStart
        RiempiCombobox16()
        ComboBox18.Items.Add("SC")
        ComboBox18.Items.Add("MG")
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
        InizializzaDati()
        CaricaDatiIntestazioneDatiSocietari()
        riempicomboclienti()
        TipTip()
        riempicombonumerazione()
        filtroanno()
        RiempiCredenzialiPEC()
        RiempiImpostazioniPEC()
    End Sub
    Private Sub RiempiImpostazioniPEC()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        strSql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
        Dim stmInsert As New MySqlCommand(strSql, objConnection)
        Dim objDataReader As MySqlDataReader = stmInsert.ExecuteReader
        objDataReader.Read()
        Dim vloop As Integer = objDataReader(0)
        objDataReader.Close()
        If vloop > 0 Then
            strSql = "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
            Dim stmButton As New MySqlCommand(strSql, objConnection)
            Dim objDataReader1 As MySqlDataReader = stmButton.ExecuteReader
            objDataReader1.Read()
            TextBox347.Text = objDataReader1(0).ToString
            TextBox348.Text = objDataReader1(1).ToString
            TextBox349.Text = objDataReader1(2).ToString
            objDataReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub RiempiCredenzialiPEC()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        strSql = "SELECT count(*) FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
        Dim stmInsert As New MySqlCommand(strSql, objConnection)
        Dim objDataReader As MySqlDataReader = stmInsert.ExecuteReader
        objDataReader.Read()
        Dim vloop As Integer = objDataReader(0)
        objDataReader.Close()
        If vloop > 0 Then
            strSql = "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
            Dim stmButton As New MySqlCommand(strSql, objConnection)
            Dim objDataReader1 As MySqlDataReader = stmButton.ExecuteReader
            objDataReader1.Read()
            TextBox342.Text = objDataReader1(0).ToString
            TextBox343.Text = objDataReader1(1).ToString
            TextBox341.Text = objDataReader1(2).ToString
            objDataReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub SaveCredenzialiPEC()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        strSql = "DELETE FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"
        Dim stmPulisci As New MySqlCommand(strSql, objConnection)
        Dim objDataReaderPulisci As MySqlDataAdapter = stmPulisci.ExecuteScalar
        strSql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3) VALUES ('CredenzialiPEC',@Stato1,@Stato2,@Stato3)"
        Dim stmImposta As New MySqlCommand(strSql, objConnection)
        stmImposta.Parameters.AddWithValue("@Stato1", TextBox342.Text)
        stmImposta.Parameters.AddWithValue("@Stato2", TextBox343.Text)
        stmImposta.Parameters.AddWithValue("@Stato3", TextBox341.Text)
        Dim objDataReaderImposta As MySqlDataAdapter = stmImposta.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Credenziali PEC Salvate.", MsgBoxStyle.Information)
    End Sub
    Private Sub SaveImpostazioniPEC()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        strSql = "DELETE FROM TORVALIOOpzioni WHERE Descrizione='ImpostazioniPEC'"
        Dim stmPulisci As New MySqlCommand(strSql, objConnection)
        Dim objDataReaderPulisci As MySqlDataAdapter = stmPulisci.ExecuteScalar
        strSql = "INSERT INTO TORVALIOOpzioni (Descrizione,Stato1,Stato2,Stato3) VALUES ('ImpostazioniPEC',@Stato1,@Stato2,@Stato3)"
        Dim stmImposta As New MySqlCommand(strSql, objConnection)
        stmImposta.Parameters.AddWithValue("@Stato1", TextBox347.Text)
        stmImposta.Parameters.AddWithValue("@Stato2", TextBox348.Text)
        stmImposta.Parameters.AddWithValue("@Stato3", TextBox349.Text)
        Dim objDataReaderImposta As MySqlDataAdapter = stmImposta.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Credenziali PEC Salvate.", MsgBoxStyle.Information)
    End Sub
    Private Sub TipTip()
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500
        toolTip1.ShowAlways = True
        'Il toolTip viene assegnato ad un controllo con il metodo:
        'IToolTipName.SetToolTip
        'Vediamo i vari elementi, per ogni controllo che ne necessita:
        toolTip1.SetToolTip(Me.TextBox3, "Inserire qui il Codice Fiscale del Trasmittente.")
        toolTip1.SetToolTip(Me.TextBox4, "Inserire qui numero progressiovo di invio dei documenti da parte del Trasmittente.")
        toolTip1.SetToolTip(Me.TextBox6, "Inserire qui il codice del destinatario.")
        toolTip1.SetToolTip(Me.TextBox11, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica) del Cedente Prestatore.")
        toolTip1.SetToolTip(Me.CheckBox4, "il cedente/prestatore è un soggetto che non risiede in Italia ma che, in Italia," & vbNewLine & "dispone di una stabile organizzazione attraverso la quale svolge la propria attività" & vbNewLine & "(cessioni di beni o prestazioni di servizi oggetto di fatturazione)")
        toolTip1.SetToolTip(Me.CheckBox5, "il cedente/prestatore è una società iscritta nel registro delle imprese e come" & vbNewLine & "tale ha l’obbligo di indicare in tutti i documenti anche i dati relativi all’iscrizione" & vbNewLine & "art. 2250 codice civile)")
        toolTip1.SetToolTip(Me.TextBox43, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & vbNewLine & "del Rappresentante Fiscale.")
        toolTip1.SetToolTip(Me.TextBox56, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & vbNewLine & "del Cessionario Committente.")
        toolTip1.SetToolTip(Me.TextBox70, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & vbNewLine & "del Terzo Intermediario.")
        toolTip1.SetToolTip(Me.ComboBox10, "indicare 'CC' se la fattura è stata compilata da parte del cessionario/committente," & vbNewLine & "'TZ' se è stata compilata da un soggetto terzo.")
        toolTip1.SetToolTip(Me.CheckBox2, "Spuntare se il cedente/prestatore è soggetto a ritenuta a titolo di acconto o a titolo definitivo")
        toolTip1.SetToolTip(Me.CheckBox9, "Spuntare se sulla tipologia di documento/operazione è previsto l’assolvimento dell'imposta" & vbNewLine & "di bollo in ottemperanza all’art. 6, c. 2, del DM 17 giugno 2014")
        toolTip1.SetToolTip(Me.CheckBox12, "va indicato 'SI' se il documento è stato emesso secondo le modalità ex articolo 73.")
        toolTip1.SetToolTip(Me.CheckBox10, "Spuntare se il cedente/prestatore è un soggetto tenuto al versamento del contributo" & vbNewLine & "previdenziale alla propria cassa di categoria o all’INPS (o ad entrambi)")
        toolTip1.SetToolTip(Me.CheckBox11, "Spuntare se si vuole dare evidenza del fatto che sull’importo totale del documento" & vbNewLine & "viene applicato dal cedente/prestatore uno sconto o una maggiorazione")
        toolTip1.SetToolTip(Me.CheckBox25, "Spuntare se si vuole dare evidenza del fatto che l’articolo descritto nella riga di dettaglio" & vbNewLine & "rientra tra quelli codificati secondo tipologie di codifica conosciute" & vbNewLine & "(es. CPV, EAN, TARIC …)")
        toolTip1.SetToolTip(Me.CheckBox22, "Spuntare se sul corrispettivo pattuito relativo al bene/servizio della riga di dettaglio," & vbNewLine & "il cedente/prestatore applica maggiorazioni oppure sconti")
        toolTip1.SetToolTip(Me.CheckBox23, "Spuntare se si vuole dare evidenza di informazioni aggiuntive che il destinatario ha richiesto" & vbNewLine & "di inserire nel documento, da riferire ad ogni singola riga di dettaglio" & vbNewLine & "del documento stesso, aventi utilità di carattere gestionale o di altra natura")
        toolTip1.SetToolTip(Me.ComboBox29, "indica il regime di esigibilità dell’IVA (D:differita o I:immediata S:split payment).")
        toolTip1.SetToolTip(Me.CheckBox13, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbNewLine & "a fronte di un ordine di acquisto al quale fa riferimento")
        toolTip1.SetToolTip(Me.TextBox97, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox98, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox14, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbNewLine & "a fronte di una fornitura/prestazione regolata da un contratto")
        toolTip1.SetToolTip(Me.TextBox100, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox99, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox15, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbNewLine & "a fronte di una fornitura/prestazione regolata da una convenzione")
        toolTip1.SetToolTip(Me.TextBox106, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox105, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox16, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" & vbNewLine & "a fronte di una fornitura per la quale il destinatario ha previsto una procedura" & vbNewLine & "di ricezione, identificata e registrata sui propri sistemi informativi")
        toolTip1.SetToolTip(Me.TextBox112, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox111, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox17, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è collegato" & vbNewLine & "ad una fattura precedentemente emessa (è il caso, ad esempio, delle note di" & vbNewLine & "credito o delle fatture di conguaglio a fronte di precedenti fatture di acconto)")
        toolTip1.SetToolTip(Me.TextBox118, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox117, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox18, "Spuntare se il documento rientra nel caso di modalità di fatturazione a stato di avanzamento" & vbNewLine & "lavori (SAL) con fasi definite.")
        toolTip1.SetToolTip(Me.CheckBox26, "Spuntare se il documento è relativo ad una cessione intracomunitaria di mezzi di trasporto" & vbNewLine & "nuovi, ex art. 38, comma 4, decreto legge 331/1993, convertito con modificazioni" & vbNewLine & "dalla legge 427/1993")
    End Sub

    Private Sub riempicomboclienti()
        ComboBox67.Items.Clear()
        ComboBox68.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        strSql = "SELECT count(*) FROM Anagrafica"
        Dim stmInsert As New MySqlCommand(strSql, objConnection)
        Dim objDataReader As MySqlDataReader = stmInsert.ExecuteReader
        objDataReader.Read()
        Dim vloop As Integer = objDataReader(0)
        objDataReader.Close()
        If vloop > 0 Then
            strSql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim stmButton As New MySqlCommand(strSql, objConnection)
            Dim objDataReader1 As MySqlDataReader = stmButton.ExecuteReader
            For i As Integer = 0 To vloop - 1
                objDataReader1.Read()
                If (objDataReader1(1)).ToString <> "" Then
                    ComboBox67.Items.Add(objDataReader1(1) & " (" & objDataReader1(2) & " " & objDataReader1(3) & ")")
                    ComboBox68.Items.Add(objDataReader1(1) & " (" & objDataReader1(2) & " " & objDataReader1(3) & ")")
                Else
                    ComboBox67.Items.Add(objDataReader1(2) & " " & objDataReader1(3))
                    ComboBox68.Items.Add(objDataReader1(2) & " " & objDataReader1(3))
                End If
                CLIENTE(i) = objDataReader1(0)
            Next
            objDataReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub CaricaDatiIntestazioneDatiSocietari()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSql As String
        Dim intDatiFatture As Integer
        strSql = "SELECT count(*) FROM DatiFatture"
        Dim stmSelezionaDatiFatture As New MySqlCommand(strSql, objConnection)
        Dim objDataReaderDatiFatture As MySqlDataReader = stmSelezionaDatiFatture.ExecuteReader
        objDataReaderDatiFatture.Read()
        intDatiFatture = objDataReaderDatiFatture(0)
        objDataReaderDatiFatture.Close()
        If intDatiFatture > 0 Then
            strSql = "SELECT * FROM DatiFatture"
            Dim strInsert As New MySqlCommand(strSql, objConnection)
            Dim objDataReaderDatiFattureTrova As MySqlDataReader = strInsert.ExecuteReader
            objDataReaderDatiFattureTrova.Read()
            ' GROUPBOX CEDENTE/PRESTATORE (o Fornitore)
            ' DatiAnagrafici
            TextBox12.Text = (objDataReaderDatiFattureTrova(8)).ToString 'PartitaIVA
            If (objDataReaderDatiFattureTrova(7)).ToString <> "" Then 'CodiceFiscale
                TextBox11.Text = (objDataReaderDatiFattureTrova(7)).ToString
            Else
                TextBox11.Text = (objDataReaderDatiFattureTrova(8)).ToString 'PartitaIVA
            End If
            ' Codice EORI 
            TextBox13.Text = (objDataReaderDatiFattureTrova(1)).ToString 'Codice EORI
            ' Sede
            TextBox23.Text = (objDataReaderDatiFattureTrova(2)).ToString 'Indirizzo
            TextBox24.Text = (objDataReaderDatiFattureTrova(3)).ToString 'NumeroCivico
            TextBox25.Text = (objDataReaderDatiFattureTrova(4)).ToString 'CAP
            Try
                TextBox26.Text = (objDataReaderDatiFattureTrova(5)).ToString.Substring(0, (objDataReaderDatiFattureTrova(5)).ToString.LastIndexOf("("))
            Catch ex As Exception
                TextBox26.Text = (objDataReaderDatiFattureTrova(5)).ToString
            End Try
            Try
                TextBox27.Text = (objDataReaderDatiFattureTrova(5)).ToString.Substring((objDataReaderDatiFattureTrova(5)).ToString.LastIndexOf("("), 4)
            Catch ex As Exception
                TextBox27.Text = ""
            End Try
            If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
            Try
                strSql = "SELECT codice FROM ISO31661ALPHA2 WHERE stato='" & (objDataReaderDatiFattureTrova(6)).ToString.Replace("'", "''") & "'"
                Dim cmd As New OleDbCommand(strSql, objConnectionFTPA)
                Dim daReader As OleDbDataReader = cmd.ExecuteReader
                daReader.Read()
                ComboBox2.SelectedItem = daReader(0).ToString 'Nazione
                ComboBox3.SelectedItem = daReader(0).ToString
                daReader.Close()
            Catch ex As Exception
                ComboBox2.SelectedItem = "IT" 'Nazione
                ComboBox3.SelectedItem = "IT"
            End Try
            If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
            objDataReaderDatiFattureTrova.Close()
        Else
            MsgBox("Inserire i dati societari per poter continuare.", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If
    End Sub

End Class
