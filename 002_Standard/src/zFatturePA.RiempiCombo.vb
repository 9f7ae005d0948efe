' Holds the form's shared state and fills its pickers. A MySQL connection built from Principale's
' settings and a Jet connection to FTPADB.mdb serve the local queries, and most helpers open the
' connection only if it is closed and close it when done, so none can count on it staying open
' across calls. Fixed code lists and the ISO country and currency tables feed the combo boxes, the
' years of saved invoices feed ComboBox70 and the DocFtPA documents feed DataGridView20. SalvaDOC
' and DeleteALL write and remove DocFtPA documents, and DeleteALL also clears the invoice rows
' tied to one. The last two methods work against the online invoice database named in Principale.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports MySql.Data.MySqlClient

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Principale text boxes are read only when this form is created, so later edits there
    ''' don't change this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' The Jet 4.0 provider exists only for 32-bit processes. FTPADB.mdb must sit in the
    ''' executable's folder.
    ''' </summary>
    Dim objConnectionFTPA As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\FTPADB.mdb;Persist Security Info=False")
    Dim ContenutoXML As String = ""
    Dim DatiGeneraliNum As Integer = 0
    Dim UNO As Integer = 0
    Dim ValoreTemp As Double = 0
    ''' <summary>
    ''' Each holds the text of the combo box its name gives; ComboBox1_SelectedIndexChanged and
    ''' ComboBox3_SelectedIndexChanged write theirs whenever the pick changes.
    ''' </summary>
    Dim VARCombobox1 As String = ""
    Dim VARCombobox2 As String = ""
    Dim VARCombobox3 As String = ""
    Dim VARCombobox4 As String = ""
    Dim VARCombobox5 As String = ""
    Dim VARCombobox6 As String = ""
    Dim VARCombobox7 As String = ""
    Dim VARCombobox8 As String = ""
    Dim VARCombobox9 As String = ""
    Dim VARCombobox10 As String = ""
    Dim VARCombobox11 As String = ""
    Dim VARCombobox12 As String = ""
    Dim VARCombobox13 As String = ""
    Dim VARCombobox14 As String = ""
    Dim VARCombobox15 As String = ""
    Dim VARCombobox16 As String = ""
    ''' <summary>
    ''' Timer1_Tick and AggiornaVisulizzazioni2 copy these into TextBox2 and TextBox172, so the
    ''' boxes show whatever these strings hold at that moment.
    ''' </summary>
    Dim VARTextbox2 As String = ""
    Dim VARTextbox172 As String = ""

    Public WithEvents TCP00 As New System.Net.WebClient

    Dim NewNum As Integer = 0
    ''' <summary>
    ''' Evaluated once when the form is created. VB array bounds are inclusive, so 10 customers give
    ''' indices 0 to 11. Customers added later don't get a slot.
    ''' </summary>
    Dim CLIENTE(NumeroClienti() + 1) As Integer
    Dim toolTip1 As New System.Windows.Forms.ToolTip()
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim RIGHEfatte As Integer = 0

    ''' <summary>
    ''' In VB the field initializers, including both connection strings and the size of CLIENTE, run
    ''' before InitializeComponent, so Principale's boxes and the customer count are read at this
    ''' point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on a finalizer call, and then the managed components are left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer


    Private Sub AggiornaVisulizzazioni()
        AggiornaVisulizzazioni2()
    End Sub

    ''' <summary>
    ''' Rebuilds both views and then copies the preview strings at once, as a timer tick does,
    ''' without waiting for the next tick.
    ''' </summary>
    Private Sub AggiornaVisulizzazioni2()
        VisualizzazioneCiaro()
        VisualizzazioneXML()
        TextBox2.Text = VARTextbox2
        TextBox172.Text = VARTextbox172
    End Sub

    ''' <summary>
    ''' Quantity falls back to 1 when its box is empty or reads "0.00". A plain "0" gives 0, and Val
    ''' stops at the first character it can't read, so "1,5" counts as 1. For example, quantity "3"
    ''' and price "12.5" give 37.5, which is passed on as the text "37.5".
    ''' </summary>
    Private Sub CalcolaPrezzoTotaleLinea()
        Dim Quantita As Double = 1
        If TextBox157.Text <> "" And TextBox157.Text <> "0.00" Then Quantita = Val(TextBox157.Text)
        Dim Totale As Double = Math.Round(Quantita * Val(TextBox162.Text), 2)
        ' InvariantCulture keeps the decimal point a dot whatever the machine's regional settings
        ' are, which matches the dot Val reads.
        TextBox165.Text = NumeroConDecimali(Totale.ToString(System.Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Returns the stato for a two-letter codice, or "" when the table has no such code. It closes
    ''' the Jet connection at the end even if a caller had it open.
    ''' </summary>
    Public Function RicavaPaese(ByVal codice As String)
        Dim objCmd As OleDb.OleDbCommand
        Dim StringaStato As String = ""
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        ' The count guards the second query: the stato row is read only when one exists, so
        ' objReaderL(0) always has a row to return.
        Dim strSQLdett As Object = "SELECT count(*) FROM ISO31661ALPHA2 WHERE codice=?"
        objCmd = New OleDb.OleDbCommand(strSQLdett, objConnectionFTPA)
        ' OleDb binds "?" parameters by position, not by name, so the name given here has no
        ' effect.
        objCmd.Parameters.AddWithValue("?", codice)
        Dim objReader As OleDb.OleDbDataReader = objCmd.ExecuteReader()
        objReader.Read()
        Dim counter As Integer = objReader(0)
        objReader.Close()
        If counter > 0 Then
            strSQLdett = "SELECT stato FROM ISO31661ALPHA2 WHERE codice=?"
            Dim objCmdR As New OleDb.OleDbCommand(strSQLdett, objConnectionFTPA)
            objCmdR.Parameters.AddWithValue("?", codice)
            Dim objReaderL As OleDb.OleDbDataReader = objCmdR.ExecuteReader()
            objReaderL.Read()
            StringaStato = objReaderL(0).ToString
            objReaderL.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
        Return StringaStato
    End Function

    ''' <summary>
    ''' Fills the two series pickers with the same six entries. The blank entry at index 0 stands
    ''' for an invoice without a series.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox66.Items.Clear()
        ComboBox66.Items.Add(" ")
        ComboBox66.Items.Add("A")
        ComboBox66.Items.Add("B")
        ComboBox66.Items.Add("C")
        ComboBox66.Items.Add("D")
        ComboBox66.Items.Add("PA")
        ' SelectionStart is the caret position in the edit text, used here as an index, so caret 0
        ' picks the blank entry.
        Try
            ' Any index outside 0..5 throws, and the catch falls back to the blank entry.
            ComboBox66.SelectedIndex = ComboBox66.SelectionStart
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
            ComboBox69.SelectedIndex = ComboBox69.SelectionStart
        Catch ex As Exception
            ComboBox69.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' These fillers add without clearing first, so calling one of them twice lists every entry
    ''' twice. Each entry starts with its code, followed by a description.
    ''' </summary>
    Private Sub RiempiComboboxNatura()
        ComboBox62.Items.Add("N1 escluse ex art. 15") : ComboBox62.Items.Add("N2 non soggette") : ComboBox62.Items.Add("N3 non imponibili")
        ComboBox62.Items.Add("N4 esenti") : ComboBox62.Items.Add("N5 regime del margine") : ComboBox62.Items.Add("N6 inversione contabile")
        ComboBox63.Items.Add("N1 escluse ex art. 15") : ComboBox63.Items.Add("N2 non soggette") : ComboBox63.Items.Add("N3 non imponibili")
        ComboBox63.Items.Add("N4 esenti") : ComboBox63.Items.Add("N5 regime del margine") : ComboBox63.Items.Add("N6 inversione contabile")
    End Sub
    Private Sub RiempiCombobox16()
        ComboBox16.Items.Add("TC01 avvocati e procuratori legali") : ComboBox16.Items.Add("TC02 Dottori commercialisti") : ComboBox16.Items.Add("TC03 Geometri")
        ComboBox16.Items.Add("TC04 Ingegneri e architetti lib. prof.") : ComboBox16.Items.Add("TC05 Cassa nazionale del notariato")
        ComboBox16.Items.Add("TC06 Ragionieri e periti commerciali") : ComboBox16.Items.Add("TC07 ENASARCO") : ComboBox16.Items.Add("TC08 ENPACL")
        ComboBox16.Items.Add("TC09 ENPAM") : ComboBox16.Items.Add("TC10 ENPAF") : ComboBox16.Items.Add("TC11 ENPAV") : ComboBox16.Items.Add("TC12 ENPAIA")
        ComboBox16.Items.Add("TC13 Imprese spedizione e agenzie marittime") : ComboBox16.Items.Add("TC14 INPGI") : ComboBox16.Items.Add("TC15 ONAOSI")
        ComboBox16.Items.Add("TC16 CASAGIT") : ComboBox16.Items.Add("TC17 EPPI") : ComboBox16.Items.Add("TC18 EPAP") : ComboBox16.Items.Add("TC19 ENPAB")
        ComboBox16.Items.Add("TC20 ENPAPI") : ComboBox16.Items.Add("TC21 ENPAP") : ComboBox16.Items.Add("TC22 INPS")
    End Sub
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
    Private Sub RiempiCombobox31()
        ComboBox31.Items.Add("MP01 contanti") : ComboBox31.Items.Add("MP02 assegno") : ComboBox31.Items.Add("MP03 assegno circolare")
        ComboBox31.Items.Add("MP04 contanti presso Tesoreria") : ComboBox31.Items.Add("MP05 bonifico") : ComboBox31.Items.Add("MP06 vaglia cambiario")
        ComboBox31.Items.Add("MP07 bollettino bancario") : ComboBox31.Items.Add("MP08 carta di pagamento") : ComboBox31.Items.Add("MP09 RID")
        ComboBox31.Items.Add("MP10 RID utenza") : ComboBox31.Items.Add("MP11 RID veloce") : ComboBox31.Items.Add("MP12 RIBA") : ComboBox31.Items.Add("MP13 MAV")
        ComboBox31.Items.Add("MP14 quietanza erario") : ComboBox31.Items.Add("MP15 giorconto su conti di contabilità speciale")
        ComboBox31.Items.Add("MP16 domiciliazione bancaria") : ComboBox31.Items.Add("MP17 domiciliazione postale") : ComboBox31.Items.Add("MP18 bollettino di c/c postale")
        ComboBox31.Items.Add("MP19 SEPA Direct Debit") : ComboBox31.Items.Add("MP20 SEPA Direct Debit CORE") : ComboBox31.Items.Add("MP21 SEPA Direct Debit B2B")
    End Sub
    Private Sub Riempicombobox14()
        If objConnectionFTPA.State = ConnectionState.Closed Then : objConnectionFTPA.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        ' The count sets how many rows the loop reads. The loop reads exactly that many rows.
        Sql_t = "SELECT count(*) FROM Modello770S"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()
        If contarighe > 0 Then
            Sql_t = "SELECT CODICE FROM Modello770S"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader()
            For t = 0 To contarighe - 1 : rsT.Read() : ComboBox14.Items.Add(rsT(0).ToString) : Next : rsT.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then : objConnectionFTPA.Close() : End If
    End Sub
    ''' <summary>
    ''' Lists every currency code into ComboBox12, using the same count-then-read pattern as
    ''' Riempicombobox14.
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
    ''' One pass over the country codes fills nine combo boxes, so all of them list the codes in the
    ''' same order. ComboBox1's pick is later turned into a country name through RicavaPaese.
    ''' </summary>
    Private Sub RiempiComboIDPaese()
        If objConnectionFTPA.State = ConnectionState.Closed Then : objConnectionFTPA.Open() : End If
        Dim Sql_t As String, cmd_t As OleDb.OleDbCommand, rsT As OleDb.OleDbDataReader, contarighe As Integer
        Sql_t = "SELECT count(*) FROM ISO31661ALPHA2"
        cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader() : rsT.Read() : contarighe = rsT(0) : rsT.Close()
        If contarighe > 0 Then
            Sql_t = "SELECT codice FROM ISO31661ALPHA2"
            cmd_t = New OleDb.OleDbCommand(Sql_t, objConnectionFTPA) : rsT = cmd_t.ExecuteReader()
            For t = 0 To contarighe - 1 : rsT.Read() : ComboBox1.Items.Add(rsT(0).ToString) : ComboBox2.Items.Add(rsT(0).ToString) : ComboBox3.Items.Add(rsT(0).ToString)
                ComboBox6.Items.Add(rsT(0).ToString) : ComboBox7.Items.Add(rsT(0).ToString) : ComboBox8.Items.Add(rsT(0).ToString)
                ComboBox9.Items.Add(rsT(0).ToString) : ComboBox17.Items.Add(rsT(0).ToString)
                ComboBox65.Items.Add(rsT(0).ToString)
            Next : rsT.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then : objConnectionFTPA.Close() : End If
    End Sub

    ''' <summary>
    ''' Lists the distinct invoice years newest first, so index 0 is the latest year. With
    ''' CheckBox53 ticked, only the years of the series shown in ComboBox69 are listed.
    ''' </summary>
    Private Sub filtroanno()
        ComboBox70.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Condizione As String
        If CheckBox53.Checked = True Then
            Condizione = "SELECT distinct(Anno) FROM FattureElettroniche WHERE Numerazione=@Numerazione ORDER BY Anno DESC"
        Else
            Condizione = "SELECT distinct(Anno) FROM FattureElettroniche ORDER BY Anno DESC"
        End If
        Dim objComm As New MySqlCommand(Condizione, objConnection)
        If CheckBox53.Checked = True Then objComm.Parameters.AddWithValue("@Numerazione", ComboBox69.Text)
        Dim ObjRead As MySqlDataReader = objComm.ExecuteReader()
        While ObjRead.Read()
            ComboBox70.Items.Add(ObjRead.Item(0).ToString())
        End While
        ObjRead.Close()
        ' When the list is empty, setting the index throws, and the empty catch leaves ComboBox70
        ' with no selection.
        Try
            ComboBox70.SelectedIndex = ComboBox70.SelectionStart
        Catch ex As Exception
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch with ID, Numero and Anno, newest year first and, within a
    ''' year, the highest number first. i follows the row just added.
    ''' </summary>
    Private Sub RiempiGrigliaDocumenti()
        DataGridView20.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New MySqlCommand("SELECT ID,Numero,Anno FROM DocFtPA ORDER BY Anno DESC, Numero DESC", objConnection)
        Dim rd As MySqlDataReader = cmd.ExecuteReader()
        Dim i As Integer = 0
        While rd.Read()
            DataGridView20.Rows.Add(1)
            DataGridView20.Item(0, i).Value = rd.Item(0)
            DataGridView20.Item(1, i).Value = rd.Item(1)
            DataGridView20.Item(2, i).Value = rd.Item(2)
            i += 1
        End While
        rd.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' CInt throws on empty or non-numeric text before the command runs, so in that case no DocFtPA
    ''' row is written.
    ''' </summary>
    Private Sub SalvaDOC()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Cmd As New MySqlCommand("INSERT INTO DocFtPA (Numero,Anno) VALUES (@Numero,@Anno)", objConnection)
        Cmd.Parameters.AddWithValue("@Numero", CInt(TextBox57.Text))
        Cmd.Parameters.AddWithValue("@Anno", CInt(TextBox147.Text))
        Dim Da As MySqlDataAdapter = Cmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Elimina il documento Numero/Anno: la riga DocFtPA, le fatture che ha generato e tutti i dati
    ''' FatturaPA salvati per ognuna (come FatturePA.DeleteALL).
    ''' </summary>
    Private Sub DeleteALL(ByVal NumeroI As Integer, ByVal AnnoI As Integer)
        ' Precondition: a DocFtPA row must exist for this Numero and Anno. Otherwise reading
        ' Item(0) throws before anything is deleted.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CmdEH As New MySqlCommand("SELECT ID FROM DocFtPA WHERE Numero=@Numero AND Anno=@Anno", objConnection)
        CmdEH.Parameters.AddWithValue("@Numero", NumeroI)
        CmdEH.Parameters.AddWithValue("@Anno", AnnoI)
        Dim rD As MySqlDataReader = CmdEH.ExecuteReader()
        rD.Read()
        Dim IDD As Integer = rD.Item(0)
        rD.Close()
        Dim Cmd As New MySqlCommand("DELETE FROM DocFtPA WHERE ID=@ID", objConnection)
        Cmd.Parameters.AddWithValue("@ID", IDD)
        Dim Da As MySqlDataAdapter = Cmd.ExecuteScalar()

        ' The matching invoices are all gathered before any delete runs, because a MySqlConnection
        ' allows only one open reader at a time and the loop below needs the connection for its
        ' own commands.
        Dim Elettroniche As New List(Of Integer())
        Dim Cmd1 As New MySqlCommand("SELECT ID,Numero,Anno,Numerazione FROM FattureElettroniche WHERE DOC=@DOC", objConnection)
        Cmd1.Parameters.AddWithValue("@DOC", IDD)
        Dim d1 As MySqlDataReader = Cmd1.ExecuteReader()
        Dim Numerazioni As New List(Of String)
        While d1.Read()
            ' Each entry is {ID, Numero, Anno} of a FattureElettroniche row. Its series sits at
            ' the same index k in Numerazioni.
            Elettroniche.Add(New Integer() {CInt(d1.Item(0)), CInt(d1.Item(1)), CInt(d1.Item(2))})
            Numerazioni.Add(d1.Item(3).ToString)
        End While
        d1.Close()

        ' The first group is keyed by the Fatture ID in column Fattura, the second by the
        ' FattureElettroniche ID in column IDFattura. Table names reach the SQL only from these
        ' two arrays.
        Dim TabelleFattura() As String = {"IntestazioneFattura", "ClienteFattura", "ContenutoFattura"}
        Dim TabelleFtPA() As String = {"FattureElettronicheCorpoSalvaAllegati", "FattureElettronicheCorpoSalvaDatiBeniServiziCA", "FattureElettronicheCorpoSalvaDatiBeniServiziDG", "FattureElettronicheCorpoSalvaDatiBeniServiziDL", "FattureElettronicheCorpoSalvaDatiBeniServiziSM", "FattureElettronicheCorpoSalvaDatiDDTDDT", "FattureElettronicheCorpoSalvaDatiDDTDT", "FattureElettronicheCorpoSalvaDatiDDTFP", "FattureElettronicheCorpoSalvaDatiGeneraliCP", "FattureElettronicheCorpoSalvaDatiGeneraliDG", "FattureElettronicheCorpoSalvaDatiGeneraliSM", "FattureElettronicheCorpoSalvaDatiPagamento", "FattureElettronicheCorpoSalvaDatiRiferimentoDCE", "FattureElettronicheCorpoSalvaDatiRiferimentoDCO", "FattureElettronicheCorpoSalvaDatiRiferimentoDFC", "FattureElettronicheCorpoSalvaDatiRiferimentoDR", "FattureElettronicheCorpoSalvaDatiRiferimentoDSAL", "FattureElettronicheCorpoSalvaDatiRiferimentoDV", "FattureElettronicheCorpoSalvaDatiRiferimentoOA", "FattureElettronicheIntestazioneSalvaCC", "FattureElettronicheIntestazioneSalvaCP", "FattureElettronicheIntestazioneSalvaDT", "FattureElettronicheIntestazioneSalvaRF", "FattureElettronicheIntestazioneSalvaTI"}
        For k As Integer = 0 To Elettroniche.Count - 1
            Dim IDN As Integer = Elettroniche(k)(0)
            Dim N As Integer = 0
            ' Finds the ordinary invoice with the same number, year and series. If none matches,
            ' or the query throws, N stays 0 and the deletes below run with ID 0.
            Try
                Dim Cmd16 As New MySqlCommand("SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione", objConnection)
                Cmd16.Parameters.AddWithValue("@Numero", Elettroniche(k)(1))
                Cmd16.Parameters.AddWithValue("@Anno", Elettroniche(k)(2))
                Cmd16.Parameters.AddWithValue("@Numerazione", Numerazioni(k))
                Dim d16 As MySqlDataReader = Cmd16.ExecuteReader()
                If d16.Read() Then N = d16.Item(0)
                d16.Close()
            Catch ex As Exception
            End Try
            ' The Fatture row and its header, customer and content rows are deleted first, then
            ' its VAT rows, then the electronic invoice and its saved FatturaPA sections.
            Dim CmdF As New MySqlCommand("DELETE FROM Fatture WHERE ID=@ID", objConnection)
            CmdF.Parameters.AddWithValue("@ID", N)
            Dim DaF As MySqlDataAdapter = CmdF.ExecuteScalar()
            For Each Tabella As String In TabelleFattura
                Dim CmdT As New MySqlCommand("DELETE FROM " & Tabella & " WHERE Fattura=@ID", objConnection)
                CmdT.Parameters.AddWithValue("@ID", N)
                Dim DaT As MySqlDataAdapter = CmdT.ExecuteScalar()
            Next
            Dim CmdI As New MySqlCommand("DELETE FROM IVAFatture WHERE IDFattura=@ID", objConnection)
            CmdI.Parameters.AddWithValue("@ID", N)
            Dim DaI As MySqlDataAdapter = CmdI.ExecuteScalar()
            Dim CmdE As New MySqlCommand("DELETE FROM FattureElettroniche WHERE ID=@ID", objConnection)
            CmdE.Parameters.AddWithValue("@ID", IDN)
            Dim DaE As MySqlDataAdapter = CmdE.ExecuteScalar()
            For Each Tabella As String In TabelleFtPA
                Dim CmdT As New MySqlCommand("DELETE FROM " & Tabella & " WHERE IDFattura=@ID", objConnection)
                CmdT.Parameters.AddWithValue("@ID", IDN)
                Dim DaT As MySqlDataAdapter = CmdT.ExecuteScalar()
            Next
        Next
    End Sub

    Private Sub UpFatturaOnLine()
        ' Each invoice just saved (a row: number, date as yyyy-MM-dd, series) goes to the circuit's online invoices.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Substring(0, 4) takes the year from the yyyy-MM-dd text, and & "" turns an empty
            ' series cell (Nothing) into "".
            Principale.InviaFatturaOnLine(DataGridView1(5, i).Value, DataGridView1(4, i).Value.ToString.Substring(0, 4), DataGridView1(6, i).Value & "")
        Next
    End Sub

    ''' <summary>
    ''' Clears the lock flag of this circuit in the online TABBloccoFatture table. A new connection
    ''' is built from Principale's online settings on each call. When the circuit has no row,
    ''' nothing is written.
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        Dim ConnectionStringRemoto = "Data Source=" & Principale.TextBoxDominioFatture.Text & ";Database=" & Principale.TextBoxDataBaseFatture.Text & ";User=" & Principale.TextBoxUserFatture.Text & ";Password=" & Principale.TextBoxPassFatture.Text & ";Connect Timeout=30;"
        Dim ConOnline As New MySqlConnection(ConnectionStringRemoto)
        Try
            If ConOnline.State = ConnectionState.Closed Then ConOnline.Open()
            Dim SQLLv As String = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim CmdIdTot As New MySqlCommand(SQLLv, ConOnline)
            CmdIdTot.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
            Dim ReadIdTot As MySqlDataReader = CmdIdTot.ExecuteReader()
            ReadIdTot.Read()
            Dim esisteRiga As Integer = CInt(ReadIdTot(0))
            ReadIdTot.Close()
            ' Only an existing row is updated. The count check means the UPDATE runs only when
            ' there is a row for this circuit.
            If esisteRiga > 0 Then
                SQLLv = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim CmdSblocca As New MySqlCommand(SQLLv, ConOnline)
                CmdSblocca.Parameters.AddWithValue("@Circuito", Principale.TextBoxCircuitoFatture.Text)
                Dim ReadSblocca As MySqlDataAdapter = CmdSblocca.ExecuteScalar()
            End If
            If ConOnline.State = ConnectionState.Open Then ConOnline.Close()
        Catch ex As Exception
            ' Str puts a leading space before a positive number, which separates it from "error".
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month, hour and minute are written without padding, so 9:05 is logged as "9:5".
            ' The log is appended in the executable's folder.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End Try
    End Sub
End Class
