' Fills the invoice form's controls with help tooltips, fixed code lists and lists read from two
' OLE DB connections. objConnection holds the customer registry and the company and header tables,
' and objConnectionFTPA holds the lookup tables of codes. Each database filler follows one
' pattern: open the connection if it is closed, read the row count, read exactly that many rows,
' then close. The header loaders set SelectedItem on combos, so the matching list fillers must run
' before them. Fixed-list fillers append without clearing, while riempicomboclienti and
' riempicombonumerazione clear their combos and refill them.
Imports System.Runtime.InteropServices

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the shared tooltip timings and attaches an Italian help text to each field of the
    ''' invoice header and detail sections; ControlChars.CrLf splits the longer texts onto several
    ''' tooltip lines.
    ''' </summary>
    Private Sub TipTip()
        ' Timings are in milliseconds: a tip stays 5 s, appears after hovering 1 s, and takes 0.5
        ' s to appear when moving to another control; ShowAlways shows tips even when the form is
        ' not the active window.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500
        toolTip1.ShowAlways = True

        toolTip1.SetToolTip(Me.TextBox3, "Inserire qui il Codice Fiscale del Trasmittente.")
        toolTip1.SetToolTip(Me.TextBox4, "Inserire qui numero progressiovo di invio dei documenti da parte del Trasmittente. (non ripetere valori di invii scartati)")
        toolTip1.SetToolTip(Me.TextBox6, "Inserire qui il codice del destinatario.")
        toolTip1.SetToolTip(Me.TextBox11, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica) del Cedente Prestatore.")
        toolTip1.SetToolTip(Me.CheckBox4, "il cedente/prestatore è un soggetto che non risiede in Italia ma che, in Italia," & ControlChars.CrLf & "dispone di una stabile organizzazione attraverso la quale svolge la propria attività" & ControlChars.CrLf & "(cessioni di beni o prestazioni di servizi oggetto di fatturazione)")
        toolTip1.SetToolTip(Me.CheckBox5, "il cedente/prestatore è una società iscritta nel registro delle imprese e come" & ControlChars.CrLf & "tale ha l’obbligo di indicare in tutti i documenti anche i dati relativi all’iscrizione" & ControlChars.CrLf & "art. 2250 codice civile)")
        toolTip1.SetToolTip(Me.TextBox43, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & ControlChars.CrLf & "del Rappresentante Fiscale.")
        toolTip1.SetToolTip(Me.TextBox56, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & ControlChars.CrLf & "del Cessionario Committente.")
        toolTip1.SetToolTip(Me.TextBox70, "Inserire qui la partita IVA (se persona giuridica) o il Codice Fiscale (se persona fisica)" & ControlChars.CrLf & "del Terzo Intermediario.")
        toolTip1.SetToolTip(Me.ComboBox10, "indicare 'CC' se la fattura è stata compilata da parte del cessionario/committente," & ControlChars.CrLf & "'TZ' se è stata compilata da un soggetto terzo.")
        toolTip1.SetToolTip(Me.CheckBox2, "Spuntare se il cedente/prestatore è soggetto a ritenuta a titolo di acconto o a titolo definitivo")
        toolTip1.SetToolTip(Me.CheckBox9, "Spuntare se sulla tipologia di documento/operazione è previsto l’assolvimento dell'imposta" & ControlChars.CrLf & "di bollo in ottemperanza all’art. 6, c. 2, del DM 17 giugno 2014")
        toolTip1.SetToolTip(Me.CheckBox12, "va indicato 'SI' se il documento è stato emesso secondo le modalità ex articolo 73.")
        toolTip1.SetToolTip(Me.CheckBox10, "Spuntare se il cedente/prestatore è un soggetto tenuto al versamento del contributo" & ControlChars.CrLf & "previdenziale alla propria cassa di categoria o all’INPS (o ad entrambi)")
        toolTip1.SetToolTip(Me.CheckBox11, "Spuntare se si vuole dare evidenza del fatto che sull’importo totale del documento" & ControlChars.CrLf & "viene applicato dal cedente/prestatore uno sconto o una maggiorazione")
        toolTip1.SetToolTip(Me.CheckBox25, "Spuntare se si vuole dare evidenza del fatto che l’articolo descritto nella riga di dettaglio" & ControlChars.CrLf & "rientra tra quelli codificati secondo tipologie di codifica conosciute" & ControlChars.CrLf & "(es. CPV, EAN, TARIC …)")
        ' From here the texts are joined with + instead of &; with String operands both simply
        ' concatenate.
        toolTip1.SetToolTip(Me.CheckBox22, "Spuntare se sul corrispettivo pattuito relativo al bene/servizio della riga di dettaglio," + ControlChars.CrLf + "il cedente/prestatore applica maggiorazioni oppure sconti")
        toolTip1.SetToolTip(Me.CheckBox23, "Spuntare se si vuole dare evidenza di informazioni aggiuntive che il destinatario ha richiesto" + ControlChars.CrLf + "di inserire nel documento, da riferire ad ogni singola riga di dettaglio" + ControlChars.CrLf + "del documento stesso, aventi utilità di carattere gestionale o di altra natura")
        toolTip1.SetToolTip(Me.ComboBox29, "indica il regime di esigibilità dell’IVA (D:differita o I:immediata S:split payment).")
        toolTip1.SetToolTip(Me.CheckBox13, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" + ControlChars.CrLf + "a fronte di un ordine di acquisto al quale fa riferimento")
        ' Each reference block (order, contract, agreement, receipt, linked invoice) has its own
        ' pair of project-code and tender-code boxes, so the same two texts repeat for each pair.
        toolTip1.SetToolTip(Me.TextBox97, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox98, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox14, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" + ControlChars.CrLf + "a fronte di una fornitura/prestazione regolata da un contratto")
        toolTip1.SetToolTip(Me.TextBox100, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox99, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox15, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" + ControlChars.CrLf + "a fronte di una fornitura/prestazione regolata da una convenzione")
        toolTip1.SetToolTip(Me.TextBox106, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox105, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox16, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è emesso" + ControlChars.CrLf + "a fronte di una fornitura per la quale il destinatario ha previsto una procedura" + ControlChars.CrLf + "di ricezione, identificata e registrata sui propri sistemi informativi")
        toolTip1.SetToolTip(Me.TextBox112, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox111, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox17, "Spuntare se si vuole dare evidenza del fatto che il documento (fattura o simili) è collegato" + ControlChars.CrLf + "ad una fattura precedentemente emessa (è il caso, ad esempio, delle note di" + ControlChars.CrLf + "credito o delle fatture di conguaglio a fronte di precedenti fatture di acconto)")
        toolTip1.SetToolTip(Me.TextBox118, "il campo deve contenere il Codice Unitario Progetto nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.TextBox117, "il campo deve contenere il Codice Identificativo Gara nel rispetto del formato alfanumerico previsto.")
        toolTip1.SetToolTip(Me.CheckBox18, "Spuntare se il documento rientra nel caso di modalità di fatturazione a stato di avanzamento" + ControlChars.CrLf + "lavori (SAL) con fasi definite.")
        toolTip1.SetToolTip(Me.CheckBox26, "Spuntare se il documento è relativo ad una cessione intracomunitaria di mezzi di trasporto" + ControlChars.CrLf + "nuovi, ex art. 38, comma 4, decreto legge 331/1993, convertito con modificazioni" + ControlChars.CrLf + "dalla legge 427/1993")


    End Sub

#Region "RIEMPI LE COMBO (SOLO ALCUNE NECESSITANO DI SELECT PER POTERE ESSERE IN SYNC CON I DATASET...)"
    ''' <summary>
    ''' Fills both customer combos with the same list of Anagrafica rows and stores each row's ID in
    ''' CLIENTE at the same index, so a combo's SelectedIndex maps straight to a customer ID.
    ''' </summary>
    Private Sub riempicomboclienti()
        ' Both lists are cleared first, so repeat calls do not duplicate entries and the combo
        ' indexes stay aligned with CLIENTE.
        ComboBox67.Items.Clear() : ComboBox68.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then : objConnection.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        ' The count sizes CLIENTE and bounds the read loop below; when it is zero the combos stay
        ' empty and CLIENTE is not resized.
        Sql_t = "SELECT count(*) FROM Anagrafica"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnection) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()
        If contarighe > 0 Then
            ' The ORDER BY fixes the display order, and CLIENTE is filled in that same order.
            Sql_t = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnection) : rsT = cmd_t.ExecuteReader()
            ' ReDim with the count gives indexes 0 to contarighe, one more than the rows read; for
            ' 3 customers, slots 0 to 2 get IDs and slot 3 stays unset.
            ReDim CLIENTE(contarighe)
            For t = 0 To contarighe - 1 : rsT.Read()
                ' A company name is shown with the surname and first name in brackets, e.g. "Acme
                ' (Rossi Mario)"; with an empty company name only "Rossi Mario" is shown.
                If rsT(1).ToString <> "" Then
                    ComboBox67.Items.Add(rsT(1) & " (" & rsT(2) & " " & rsT(3) & ")") : ComboBox68.Items.Add(rsT(1) & " (" & rsT(2) & " " & rsT(3) & ")")
                Else
                    ComboBox67.Items.Add(rsT(2) & " " & rsT(3)) : ComboBox68.Items.Add(rsT(2) & " " & rsT(3))
                End If
                ' Index t here is the same index as the item just added to both combos.
                CLIENTE(t) = rsT(0)
            Next
            rsT.Close()
        End If

        ' Closes objConnection only when it is open, so the method works whether or not the caller
        ' had opened it.
        If objConnection.State = ConnectionState.Open Then : objConnection.Close() : End If
    End Sub
    ''' <summary>
    ''' Loads the issuing company's data from the first DatiFatture row into the transmitter and
    ''' supplier header fields, then turns the stored country name into a two-letter code for the
    ''' country combos; with no rows it warns the user and closes the form.
    ''' </summary>
    Private Sub CaricaDatiIntestazioneDatiSocietari()

        If objConnection.State = ConnectionState.Closed Then : objConnection.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        Sql_t = "SELECT count(*) FROM DatiFatture"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnection) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()

        If contarighe > 0 Then
            Sql_t = "SELECT * FROM DatiFatture"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnection) : rsT = cmd_t.ExecuteReader() : rsT.Read()

            ' Column 8 always goes to TextBox12, while TextBox11 takes column 7 and falls back to
            ' column 8 when column 7 is empty.
            TextBox12.Text = rsT(8).ToString
            If rsT(7).ToString <> "" Then
                TextBox11.Text = rsT(7).ToString
            Else
                TextBox11.Text = rsT(8).ToString
            End If
            TextBox13.Text = rsT(1).ToString
            TextBox23.Text = rsT(2).ToString
            TextBox24.Text = rsT(3).ToString
            TextBox25.Text = rsT(4).ToString
            ' Column 5 holds a town followed by a bracketed code: for "Town (XY)" TextBox26 gets
            ' "Town " (everything before the last "(") and TextBox27 gets "(XY)".
            Try
                ' With no "(", LastIndexOf gives -1 and Substring(0, -1) throws, so the catch puts
                ' the whole value in TextBox26.
                TextBox26.Text = rsT(5).ToString.Substring(0, rsT(5).ToString.LastIndexOf("("))
            Catch ex As Exception
                TextBox26.Text = rsT(5).ToString
            End Try
            Try
                ' Takes four characters from the last "(", i.e. the bracket, two letters and the
                ' closing bracket; if fewer than four characters remain, Substring throws and the
                ' catch leaves TextBox27 empty.
                TextBox27.Text = rsT(5).ToString.Substring(rsT(5).ToString.LastIndexOf("("), 4)
            Catch ex As Exception
                TextBox27.Text = ""
            End Try

            ' The lookup table lives on the second connection, so rsT can stay open on
            ' objConnection while this query runs.
            If objConnectionFTPA.State = ConnectionState.Closed Then : objConnectionFTPA.Open() : End If
            Try
                Sql_t = "SELECT codice FROM ISO31661ALPHA2 WHERE stato=?"
                ' The country name from column 6 is passed as a positional "?" parameter; OLE DB
                ' matches parameters by order, not by name.
                Dim cmd_t2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : cmd_t2.Parameters.AddWithValue("?", rsT(6).ToString) : Dim rsT2 As OleDb.OleDbDataReader = cmd_t2.ExecuteReader()
                ' With no matching country Read returns False and reading rsT2(0) throws, so the
                ' catch selects "IT" in both combos instead.
                rsT2.Read()
                ' Setting SelectedItem only selects a code already in the list, so
                ' RiempiComboIDPaese has to have filled ComboBox2 and ComboBox3 first.
                ComboBox2.SelectedItem = rsT2(0).ToString : ComboBox3.SelectedItem = rsT2(0).ToString
                rsT2.Close()
            Catch ex As Exception
                ComboBox2.SelectedItem = "IT" : ComboBox3.SelectedItem = "IT"
            End Try

            If objConnectionFTPA.State = ConnectionState.Open Then : objConnectionFTPA.Close() : End If
            ' objConnection is not closed here; later fillers check its state and open it only
            ' when it is closed.
            rsT.Close()
        Else
            MsgBox("Inserire i dati societari per poter continuare.", MsgBoxStyle.Critical)
            ' Closing the form stops any later loading, since the invoice cannot be built without
            ' the company data.
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Copies the saved supplier header from FtPAIntestazioneCP into the form fields, column by
    ''' column in table order from column 1, and confirms with a message.
    ''' </summary>
    Private Sub CaricaDatiIntestazioneCP()

        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        Sql_t = "SELECT count(*) FROM FtPAIntestazioneCP"
        ' objConnection is not opened here, so it must already be open when this runs; it is
        ' closed at the end in both branches.
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnection) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()

        If contarighe > 0 Then
            Sql_t = "SELECT * FROM FtPAIntestazioneCP"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnection) : rsT = cmd_t.ExecuteReader() : rsT.Read()
            ' Only the first FtPAIntestazioneCP row is used.
            ComboBox2.SelectedItem = rsT(1).ToString
            TextBox11.Text = rsT(2).ToString
            TextBox12.Text = rsT(3).ToString
            ' Only the exact text "SI" selects RadioButton1; any other value, including empty,
            ' selects RadioButton2.
            Dim supp As String = rsT(4).ToString : If supp = "SI" Then : RadioButton1.Checked = True : Else : RadioButton2.Checked = True : End If
            TextBox13.Text = rsT(5).ToString
            TextBox14.Text = rsT(6).ToString
            TextBox15.Text = rsT(7).ToString
            TextBox16.Text = rsT(8).ToString
            TextBox17.Text = rsT(9).ToString
            TextBox18.Text = rsT(10).ToString
            TextBox19.Text = rsT(11).ToString
            TextBox20.Text = rsT(12).ToString
            TextBox21.Text = rsT(13).ToString
            ' The stored value must match a whole entry such as "RF01 Ordinario" for the selection
            ' to change, so RiempiCombobox61 must run first.
            ComboBox61.SelectedItem = rsT(14).ToString
            TextBox23.Text = rsT(15).ToString
            TextBox24.Text = rsT(16).ToString
            TextBox25.Text = rsT(17).ToString
            TextBox26.Text = rsT(18).ToString
            TextBox27.Text = rsT(19).ToString
            ' ComboBox3 is set through Text rather than SelectedItem, so the stored code shows
            ' even if it is not among the list items.
            ComboBox3.Text = rsT(20).ToString
            ' Each flag column maps to a checkbox: "SI" checks it and any other value clears it,
            ' so previously ticked boxes are reset too.
            If rsT(21).ToString = "SI" Then : CheckBox4.Checked = True : Else : CheckBox4.Checked = False : End If
            TextBox28.Text = rsT(22).ToString
            TextBox29.Text = rsT(23).ToString
            TextBox30.Text = rsT(24).ToString
            TextBox31.Text = rsT(25).ToString
            TextBox32.Text = rsT(26).ToString
            If rsT(27).ToString = "SI" Then : CheckBox5.Checked = True : Else : CheckBox5.Checked = False : End If
            TextBox34.Text = rsT(28).ToString
            TextBox35.Text = rsT(29).ToString
            If rsT(30).ToString = "SI" Then : CheckBox6.Checked = True : Else : CheckBox6.Checked = False : End If
            If rsT(31).ToString = "SI" Then : CheckBox7.Checked = True : Else : CheckBox7.Checked = False : End If
            If rsT(32).ToString = "SI" Then : CheckBox8.Checked = True : Else : CheckBox8.Checked = False : End If
            TextBox36.Text = rsT(33).ToString
            ComboBox4.SelectedItem = rsT(34).ToString
            ComboBox5.SelectedItem = rsT(35).ToString
            TextBox37.Text = rsT(36).ToString
            TextBox38.Text = rsT(37).ToString
            TextBox39.Text = rsT(38).ToString
            TextBox40.Text = rsT(39).ToString
            ' The reader is closed before the message box, so the query's rows are not held open
            ' while the user reads the message.
            rsT.Close() : MsgBox("Dati Caricati.", MsgBoxStyle.Information)
        Else
            MsgBox("Non risultano savati Dati di intestazione del Cedente Prestatore.", MsgBoxStyle.Exclamation)
        End If

        If objConnection.State = ConnectionState.Open Then : objConnection.Close() : End If
    End Sub
    ''' <summary>
    ''' Rebuilds the two numbering-series combos with a blank entry followed by A, B, C, D and PA,
    ''' keeping each combo's previous selection.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ' The indexes are saved first because Items.Clear resets SelectedIndex to -1.
        Dim sel66 As Integer = ComboBox66.SelectedIndex, sel69 As Integer = ComboBox69.SelectedIndex
        ComboBox66.Items.Clear()
        ComboBox66.Items.Add(" ")
        ComboBox66.Items.Add("A")
        ComboBox66.Items.Add("B")
        ComboBox66.Items.Add("C")
        ComboBox66.Items.Add("D")
        ComboBox66.Items.Add("PA")
        Try
            ' Math.Max turns "no selection" (-1) into 0, the blank series; a saved index of 2
            ' restores "B". An index the new list cannot hold throws, and the catch falls back to
            ' the blank entry.
            ComboBox66.SelectedIndex = Math.Max(sel66, 0)
        Catch ex As Exception
            ComboBox66.SelectedIndex = 0
        End Try
        ComboBox69.Items.Clear()
        ComboBox69.Items.Add(" ")
        ComboBox69.Items.Add("A")
        ComboBox69.Items.Add("B")
        ComboBox69.Items.Add("C")
        ComboBox69.Items.Add("D")
        ComboBox69.Items.Add("PA")
        Try
            ComboBox69.SelectedIndex = Math.Max(sel69, 0)
        Catch ex As Exception
            ComboBox69.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Lists the six VAT nature codes in both nature combos; each entry begins with the code, then
    ''' a space and a description.
    ''' </summary>
    Private Sub RiempiComboboxNatura()
        ' Items are appended without clearing, so each extra call adds another copy of every
        ' entry.
        ComboBox62.Items.Add("N1 escluse ex art. 15") : ComboBox62.Items.Add("N2 non soggette") : ComboBox62.Items.Add("N3 non imponibili")
        ComboBox62.Items.Add("N4 esenti") : ComboBox62.Items.Add("N5 regime del margine") : ComboBox62.Items.Add("N6 inversione contabile")
        ComboBox63.Items.Add("N1 escluse ex art. 15") : ComboBox63.Items.Add("N2 non soggette") : ComboBox63.Items.Add("N3 non imponibili")
        ComboBox63.Items.Add("N4 esenti") : ComboBox63.Items.Add("N5 regime del margine") : ComboBox63.Items.Add("N6 inversione contabile")
    End Sub
    ''' <summary>
    ''' Lists the pension fund codes TC01 to TC22, appending to ComboBox16 without clearing it.
    ''' </summary>
    Private Sub RiempiCombobox16()
        ComboBox16.Items.Add("TC01 avvocati e procuratori legali") : ComboBox16.Items.Add("TC02 Dottori commercialisti") : ComboBox16.Items.Add("TC03 Geometri")
        ComboBox16.Items.Add("TC04 Ingegneri e architetti lib. prof.") : ComboBox16.Items.Add("TC05 Cassa nazionale del notariato")
        ComboBox16.Items.Add("TC06 Ragionieri e periti commerciali") : ComboBox16.Items.Add("TC07 ENASARCO") : ComboBox16.Items.Add("TC08 ENPACL")
        ComboBox16.Items.Add("TC09 ENPAM") : ComboBox16.Items.Add("TC10 ENPAF") : ComboBox16.Items.Add("TC11 ENPAV") : ComboBox16.Items.Add("TC12 ENPAIA")
        ComboBox16.Items.Add("TC13 Imprese spedizione e agenzie marittime") : ComboBox16.Items.Add("TC14 INPGI") : ComboBox16.Items.Add("TC15 ONAOSI")
        ComboBox16.Items.Add("TC16 CASAGIT") : ComboBox16.Items.Add("TC17 EPPI") : ComboBox16.Items.Add("TC18 EPAP") : ComboBox16.Items.Add("TC19 ENPAB")
        ComboBox16.Items.Add("TC20 ENPAPI") : ComboBox16.Items.Add("TC21 ENPAP") : ComboBox16.Items.Add("TC22 INPS")
    End Sub
    ''' <summary>
    ''' Lists the tax regime codes RF01 to RF19, appending to ComboBox61 without clearing it;
    ''' CaricaDatiIntestazioneCP selects from these entries.
    ''' </summary>
    Private Sub RiempiCombobox61()
        ComboBox61.Items.Add("RF01 Ordinario") : ComboBox61.Items.Add("RF02 Contribuenti minimi") : ComboBox61.Items.Add("RF03 Nuove iniziative produttive")
        ComboBox61.Items.Add("RF04 Agricoltura e attività connesse e pesca") : ComboBox61.Items.Add("RF05 Vendita sali e tabacchi")
        ComboBox61.Items.Add("RF06 Commercio fiammiferi") : ComboBox61.Items.Add("RF07 Editoria") : ComboBox61.Items.Add("RF08 Gestione servizi telefonia pubblica")
        ComboBox61.Items.Add("RF09 Rivendita documenti di trasporto pubblico e di sosta")
        ComboBox61.Items.Add("RF10 Intrattenimenti, giochi e altre attività di cui alla tariffa allegata al DPR 640/72")
        ComboBox61.Items.Add("RF11 Agenzie viaggi e turismo") : ComboBox61.Items.Add("RF12 Agriturismo") : ComboBox61.Items.Add("RF13 Vendite a domicilio")
        ComboBox61.Items.Add("RF14 Rivendita beni usati, oggetti d’arte, d’antiquariato o da collezione")
        ComboBox61.Items.Add("RF15 Agenzie di vendite all’asta di oggetti d’arte, antiquariato o da collezione")
        ComboBox61.Items.Add("RF16 IVA per cassa P.A.") : ComboBox61.Items.Add("RF17 IVA per cassa") : ComboBox61.Items.Add("RF18 Altro")
        ComboBox61.Items.Add("RF19 Regime forfettario")
    End Sub
    ''' <summary>
    ''' Lists the payment method codes MP01 to MP21, appending to ComboBox31 without clearing it.
    ''' </summary>
    Private Sub RiempiCombobox31()
        ComboBox31.Items.Add("MP01 contanti") : ComboBox31.Items.Add("MP02 assegno") : ComboBox31.Items.Add("MP03 assegno circolare")
        ComboBox31.Items.Add("MP04 contanti presso Tesoreria") : ComboBox31.Items.Add("MP05 bonifico") : ComboBox31.Items.Add("MP06 vaglia cambiario")
        ComboBox31.Items.Add("MP07 bollettino bancario") : ComboBox31.Items.Add("MP08 carta di pagamento") : ComboBox31.Items.Add("MP09 RID")
        ComboBox31.Items.Add("MP10 RID utenza") : ComboBox31.Items.Add("MP11 RID veloce") : ComboBox31.Items.Add("MP12 RIBA") : ComboBox31.Items.Add("MP13 MAV")
        ComboBox31.Items.Add("MP14 quietanza erario") : ComboBox31.Items.Add("MP15 giorconto su conti di contabilità speciale")
        ComboBox31.Items.Add("MP16 domiciliazione bancaria") : ComboBox31.Items.Add("MP17 domiciliazione postale") : ComboBox31.Items.Add("MP18 bollettino di c/c postale")
        ComboBox31.Items.Add("MP19 SEPA Direct Debit") : ComboBox31.Items.Add("MP20 SEPA Direct Debit CORE") : ComboBox31.Items.Add("MP21 SEPA Direct Debit B2B")
    End Sub
    ''' <summary>
    ''' Adds every CODICE value of Modello770S to ComboBox14 from the lookup connection, appending
    ''' to any items already present.
    ''' </summary>
    Private Sub Riempicombobox14()
        If objConnectionFTPA.State = ConnectionState.Closed Then : objConnectionFTPA.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        Sql_t = "SELECT count(*) FROM Modello770S"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()
        If contarighe > 0 Then
            Sql_t = "SELECT CODICE FROM Modello770S"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader()
            ' The loop reads exactly as many rows as counted above; with no ORDER BY the codes
            ' appear in the order the provider returns them.
            For t = 0 To contarighe - 1 : rsT.Read() : ComboBox14.Items.Add(rsT(0).ToString) : Next : rsT.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then : objConnectionFTPA.Close() : End If
    End Sub
    ''' <summary>
    ''' Adds every currency code of ISO4217ALPHA3 to ComboBox12, using the same count-then-read
    ''' pattern on the lookup connection.
    ''' </summary>
    Private Sub RiempiComboDivisa()
        If objConnectionFTPA.State = ConnectionState.Closed Then : objConnectionFTPA.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        Sql_t = "SELECT count(*) FROM ISO4217ALPHA3"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()
        If contarighe > 0 Then
            Sql_t = "SELECT codice FROM ISO4217ALPHA3"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader()
            For t = 0 To contarighe - 1 : rsT.Read() : ComboBox12.Items.Add(rsT(0).ToString) : Next : rsT.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then : objConnectionFTPA.Close() : End If
    End Sub
    ''' <summary>
    ''' Adds every two-letter country code of ISO31661ALPHA2 to the nine country combos, so each
    ''' combo offers the same list in the same order.
    ''' </summary>
    Private Sub RiempiComboIDPaese()
        If objConnectionFTPA.State = ConnectionState.Closed Then : objConnectionFTPA.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        Sql_t = "SELECT count(*) FROM ISO31661ALPHA2"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()
        If contarighe > 0 Then
            Sql_t = "SELECT codice FROM ISO31661ALPHA2"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader()
            ' One read fills all nine combos at once, so one query serves every country field; the
            ' combos are not cleared, so a second call would add each code again.
            For t = 0 To contarighe - 1 : rsT.Read() : ComboBox1.Items.Add(rsT(0).ToString) : ComboBox2.Items.Add(rsT(0).ToString) : ComboBox3.Items.Add(rsT(0).ToString)
                ComboBox6.Items.Add(rsT(0).ToString) : ComboBox7.Items.Add(rsT(0).ToString) : ComboBox8.Items.Add(rsT(0).ToString)
                ComboBox9.Items.Add(rsT(0).ToString) : ComboBox17.Items.Add(rsT(0).ToString)
                ComboBox65.Items.Add(rsT(0).ToString)
            Next : rsT.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then : objConnectionFTPA.Close() : End If
    End Sub
#End Region

End Class
