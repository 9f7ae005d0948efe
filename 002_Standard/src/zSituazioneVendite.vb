' Lists StatCli sales for a date range, optionally for one customer, with totals per payment mode,
' and saves edits to one sale's price, quantity, CH flag and payment mode. Load and Shown read two
' switches, ModuloROL and controlloDUE_ZERO, which decide whether a remote stock sync and a
' Table20 adjustment run. A grid click loads the current row through caricaPERmodifica, which
' snapshots the row's old price and quantity. Button14 then runs the save steps in a fixed order,
' each working from the difference between that snapshot and the edited values. Methods share
' objConnection and open it only when it is closed.
Imports MySql.Data.MySqlClient
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Net
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Imports excel = Microsoft.Office.Interop.Excel


Public Class zSituazioneVendite

    ''' <summary>
    ''' Jet OLEDB connection to the local database file whose path is read from Principale.TextBox5
    ''' when the form is created; only ControllaROL uses it.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Main MySQL connection, built from Principale's settings when the form is constructed and
    ''' used by every query on the main database; each method opens it only when its State is
    ''' Closed.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Second MySQL connection, used only by sincronizza to update the per-network stock table
    ''' named from IDRete.
    ''' </summary>
    Dim objConnection3 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Flags word and return value of InternetGetConnectedState, stored by ConnessioneInternet and
    ''' tested immediately afterwards in movimento.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Int32, ByVal ReservedValue As Int32) As Boolean
    ''' <summary>
    ''' Copied from Principale when the form is built. sincronizza uses IDRete to build the remote
    ''' table name and NomeLocale to pick this shop's rows. An empty IDRete skips the sync.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text
    Dim NomeLocale As String = Principale.TextBoxLocal.Text

    Public WithEvents TCP00 As New WebClient
    ''' <summary>
    ''' Running totals per payment mode, reset and refilled on every cerca call.
    ''' </summary>
    Dim TOTcontanti, TOTAssegni, TOTCarta As Double
    ''' <summary>
    ''' Unit price and quantity of the selected sale as stored before editing, captured by
    ''' caricaPERmodifica. The save steps compute the quantity change as QtaTFpre minus the new
    ''' TextBox21 quantity, and reverse fidelity points from both values.
    ''' </summary>
    Dim CostoTFpre As Double
    Dim QtaTFpre As Integer
    ''' <summary>
    ''' Set to 1 by ControllaROL when the ROL module row is found; only then does movimento try to
    ''' synchronise with the remote server.
    ''' </summary>
    Dim ModuloROL As Integer = 0
    ''' <summary>
    ''' Set to 1 by controllo2_0 when Table19 has exactly one CODICE='2.0' row; only then does
    ''' Button14 run CALCOLASTATICO.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer = 0
    ''' <summary>
    ''' Customer IDs in the same order as the ComboBox1 items, filled by riempicomboclienti. The
    ''' upper bound is the Anagrafica count plus one, so the array has two more slots than there
    ''' were customers at construction. NumeroClienti runs during field initialisation, after
    ''' objConnection already exists.
    ''' </summary>
    Dim CLIENTE(NumeroClienti() + 1) As Integer

    ''' <summary>
    ''' Reads the ROL switch from the local database, then loads the customer list; controllo2_0
    ''' runs later, on Shown.
    ''' </summary>
    Private Sub zSituazioneVendite_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ControllaROL()
        riempicomboclienti()
    End Sub

    ''' <summary>
    ''' Decides ModuloROL from the local database. It reads the Sblocco value of DatiSoftware row 0,
    ''' appends MMS to it, and counts the ROL rows in Table19 with CampoA2 B and that Note2. Exactly
    ''' one match turns the module on; zero or several matches leave it off.
    ''' </summary>
    Private Sub ControllaROL()
        ' With Resume Next every failing statement is skipped, so if the count cannot be read, num
        ' stays 0 and the module is left off.
        On Error Resume Next
        Dim Categoria As String = ""
        Dim num As Integer

        If objConnectionLOC.State = ConnectionState.Closed Then
            objConnectionLOC.Open()
        End If

        Dim TrovaUltimaVersione As String = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Dim cmdTROVAQsing = New OleDbCommand(TrovaUltimaVersione, objConnectionLOC)
        Dim RdrTROVAQsing As OleDbDataReader = cmdTROVAQsing.ExecuteReader
        RdrTROVAQsing.Read()
        Categoria = RdrTROVAQsing(0)
        RdrTROVAQsing.Close()

        Dim queryleggeimobili As String = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2='" & Categoria & "MMS'"
        Dim cmdQ_imobili As New OleDbCommand(queryleggeimobili, objConnectionLOC)
        Dim rdrleggeimbili As OleDbDataReader = cmdQ_imobili.ExecuteReader
        rdrleggeimbili.Read()
        num = rdrleggeimbili(0)
        rdrleggeimbili.Close()

        If objConnectionLOC.State = ConnectionState.Open Then
            objConnectionLOC.Close()
        End If

        If num = 1 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If
    End Sub

    ''' <summary>
    ''' Counts the Anagrafica rows on the main connection and returns the count as Object, since no
    ''' return type is declared. It leaves objConnection open, so the next method sees it open and
    ''' skips its own Open call.
    ''' </summary>
    Public Function NumeroClienti()
        Dim num As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim queryclienti As String
        queryclienti = "SELECT Count(*) FROM Anagrafica"
        Dim cmdCliente As New MySqlCommand(queryclienti, objConnection)
        Dim rdrcliente As MySqlDataReader = cmdCliente.ExecuteReader
        rdrcliente.Read()
        num = rdrcliente(0)
        rdrcliente.Close()
        Return num
    End Function


    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        cerca()
    End Sub

    ''' <summary>
    ''' Keeps the start date no later than the end date: a start moved past the end is set back to
    ''' the end. The comparison uses the date part only, so times of day are ignored.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        Dim DATA1 As DateTime = DateTimePicker1.Value
        Dim DATA2 As DateTime = DateTimePicker2.Value
        If DATA1.Date > DATA2.Date Then
            DateTimePicker1.Value = DateTimePicker2.Value
        End If
    End Sub

    ''' <summary>
    ''' Mirror rule for the end date: an end moved before the start is set to the start, so the
    ''' range cannot be inverted from either picker.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged
        Dim DATA1 As DateTime = DateTimePicker2.Value
        Dim DATA2 As DateTime = DateTimePicker1.Value
        If DATA1.Date < DATA2.Date Then
            DateTimePicker2.Value = DateTimePicker1.Value
        End If
    End Sub

    ''' <summary>
    ''' Reloads DataGridView1 in two passes. A count query sizes the grid with empty rows, then
    ''' SELECT * with the same filter fills exactly that many rows by index. Both queries must keep
    ''' identical WHERE clauses, or the row count and the rows read no longer match.
    ''' </summary>
    Private Sub cerca()
        Dim cmd, cmdtot As MySqlCommand
        Dim rdr, rdrtot As MySqlDataReader
        Dim numrighe As Integer
        Dim vedidaA, vedidaA2 As String
        Dim query As String = ""

        DataGridView1.Rows.Clear()
        TOTcontanti = 0.0
        TOTAssegni = 0.0
        TOTCarta = 0.0

        ' Both bounds go through Principale.DataMySql in D mode; the start passes the picker's
        ' date part while the end passes the full value.
        vedidaA = Principale.DataMySql(DateTimePicker1.Value.Date, "D")
        vedidaA2 = Principale.DataMySql(DateTimePicker2.Value, "D")

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim querycliente As String = ""
        ' The customer filter is a parameter appended to the WHERE clause. @nomecli is bound to
        ' the combo text on each command that uses it, so the count and the row query see the same
        ' customer.
        If CheckBox1.Checked Then
            querycliente = " AND NomeCli=@nomecli"
        End If


        ' Only the user named Amministratore sees rows whose CH is not S; for everyone else, only
        ' CH='S' rows are counted and listed.
        If Principale.TextBox1.Text = "Amministratore" Then
            query = "SELECT count(*) FROM StatCli WHERE DATA>='" & vedidaA & "' AND DATA<='" & vedidaA2 & "' " & querycliente
        Else
            query = "SELECT count(*) FROM StatCli WHERE DATA>='" & vedidaA & "' AND DATA<='" & vedidaA2 & "' AND CH='S' " & querycliente
        End If


        cmdtot = New MySqlCommand(query, objConnection)
        If CheckBox1.Checked Then cmdtot.Parameters.AddWithValue("@nomecli", ComboBox1.Text)
        rdrtot = cmdtot.ExecuteReader

        rdrtot.Read()
        numrighe = rdrtot(0)
        rdrtot.Close()
        If numrighe > 0 Then
            ' Adds numrighe empty rows at once so the loop below can address cells by index i.
            DataGridView1.Rows.Add(numrighe)
            If Principale.TextBox1.Text = "Amministratore" Then
                query = "SELECT * FROM StatCli WHERE DATA>='" & vedidaA & "' AND DATA<='" & vedidaA2 & "'" & querycliente
            Else
                query = "SELECT * FROM StatCli WHERE DATA>='" & vedidaA & "' AND DATA<='" & vedidaA2 & "' AND CH='S'" & querycliente
            End If
            cmd = New MySqlCommand(query, objConnection)
            If CheckBox1.Checked Then cmd.Parameters.AddWithValue("@nomecli", ComboBox1.Text)
            rdr = cmd.ExecuteReader

            Dim i As Integer = 0
            While i < numrighe
                rdr.Read()
                ' Rows with CH equal to N are drawn in blue; given the filter above, only the
                ' administrator gets such rows.
                If rdr(8).ToString = "N" Then DataGridView1.Rows(i).DefaultCellStyle.ForeColor = Color.Blue
                DataGridView1.Item(0, i).Value = rdr(0)
                ' Column 1 joins the first 10 characters of column 5's text with column 6.
                ' movimento later cuts day, month and year from positions 0, 3 and 6 of this text,
                ' so that layout must be kept.
                DataGridView1.Item(1, i).Value = rdr(5).ToString.Substring(0, 10) & " / " & rdr(6).ToString
                DataGridView1.Item(2, i).Value = rdr(11)
                DataGridView1.Item(3, i).Value = rdr(3)
                DataGridView1.Item(4, i).Value = rdr(7)
                ' The line amount is the stored unit price (column 4) times the quantity (column
                ' 7), rounded to two decimals; for example, 2.5 × 3 gives 7.5. This cell value is
                ' what feeds the totals.
                DataGridView1.Item(5, i).Value = Math.Round((rdr(4) * rdr(7)), 2)
                DataGridView1.Item(6, i).Value = rdr(9)
                ' Column 9 holds the payment mode. Only the exact texts Contanti, Assegni and
                ' Carta add to a total, so any other value appears in the grid but in no total.
                Select Case rdr(9).ToString
                    Case "Contanti"
                        TOTcontanti = TOTcontanti + DataGridView1.Item(5, i).Value
                    Case "Assegni"
                        TOTAssegni = TOTAssegni + DataGridView1.Item(5, i).Value
                    Case "Carta"
                        TOTCarta = TOTCarta + DataGridView1.Item(5, i).Value
                End Select
                i += 1
            End While
            rdr.Close()
            TextBox2.Text = TOTcontanti
            TextBox3.Text = TOTAssegni
            TextBox4.Text = TOTCarta
            ' The grand total is the sum of the three payment totals; for example, 7.5 cash plus
            ' 12 card gives 19.5.
            TextBox1.Text = TOTcontanti + TOTAssegni + TOTCarta
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub zSituazioneVendite_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        controllo2_0()
    End Sub

    ''' <summary>
    ''' Sets controlloDUE_ZERO from Table19: exactly one CODICE='2.0' row enables the Table20
    ''' adjustment in Button14_Click, and zero or several rows disable it. compare is an Object, so
    ''' the comparison with 1 is resolved at run time.
    ''' </summary>
    Private Sub controllo2_0()
        Dim rdr As MySqlDataReader
        Dim cmd1 As MySqlCommand
        Dim compare As Object
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim querylim1 As String = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        cmd1 = New MySqlCommand(querylim1, objConnection)
        rdr = cmd1.ExecuteReader
        rdr.Read()
        compare = rdr(0)
        rdr.Close()
        If compare = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with every Anagrafica customer, sorted by company name, surname and name,
    ''' and stores each ID in CLIENTE at the same index as its combo item. It reads exactly as many
    ''' rows as the preceding count returned.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Vedi

        Dim num As Integer
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim queryclienti As String
        queryclienti = "SELECT count(*) FROM Anagrafica"
        Dim cmdCliente As New MySqlCommand(queryclienti, objConnection)
        Dim rdrcliente As MySqlDataReader = cmdCliente.ExecuteReader
        rdrcliente.Read()
        num = rdrcliente(0)
        rdrcliente.Close()
        If num > 0 Then
            queryclienti = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmdCliente1 As New MySqlCommand(queryclienti, objConnection)
            Dim rdrcliente1 As MySqlDataReader = cmdCliente1.ExecuteReader
            Dim i As Integer = 0
            While i < num
                rdrcliente1.Read()
                ' A customer with a company name shows as company (surname name); one without
                ' shows only surname and name.
                If rdrcliente1(1).ToString <> "" Then
                    ComboBox1.Items.Add(rdrcliente1(1) & " (" & rdrcliente1(2) & " " & rdrcliente1(3) & ")")
                Else
                    ComboBox1.Items.Add(rdrcliente1(2) & " " & rdrcliente1(3))
                End If
                ' CLIENTE(i) matches ComboBox1 item i, so a selected index maps back to an
                ' Anagrafica ID. An index beyond the array bound raises an error, which jumps to
                ' the handler below.
                CLIENTE(i) = rdrcliente1(0)
                i = i + 1
            End While
            rdrcliente1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Any runtime error lands here. The user sees a message with the error number, and a line with
' day/month/year, hour:minute, number, Erl and description is appended to Error.log in the
' application folder.
Vedi:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, "" & Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Saves the edit of the selected sale in a fixed order. modificaStat rewrites the StatCli row,
    ''' movimento records the stock movement, CALCOLASTATICO (only with the 2.0 switch) adjusts
    ''' Table20, and modTesseraFidelity moves fidelity points. cancMOD clears the inputs last,
    ''' because every earlier step still reads TextBox19, TextBox20 and TextBox21.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' TextBox19 holds the StatCli ID set by caricaPERmodifica; an empty value means no row is
        ' loaded, and nothing is saved.
        If TextBox19.Text <> "" Then
            modificaStat()
            movimento()
            If controlloDUE_ZERO = 1 Then CALCOLASTATICO()
            modTesseraFidelity()
            cancMOD()
            Button14.Enabled = False
            DataGridView1.Rows.Clear()
            ' Reloads the grid and totals so they show the saved values.
            cerca()
        End If
    End Sub

    ''' <summary>
    ''' Applies the quantity change to the Table20 record of the sold item, in the warehouse from
    ''' the first row Magazzino returns. It looks up the item by barcode in CampoA1, then by
    ''' internal code in CampoA2, and adds differenza to CampoN1 of the matching rows. If neither
    ''' lookup finds the item, it inserts a new Table20 row copied from Merce.
    ''' </summary>
    Private Sub CALCOLASTATICO()
        Dim cmd As MySqlCommand
        Dim rdr As MySqlDataReader
        Dim cmd2271 As MySqlCommand
        Dim rdr2 As MySqlDataAdapter
        Dim cmd2 As MySqlCommand
        Dim rdr22 As MySqlDataReader
        Dim cmdCalcola As MySqlCommand
        Dim rdrCalcola As MySqlDataReader
        Dim CODBAR, DESCR As String
        Dim UTILIZZATA1 As Integer
        Dim query As String = ""
        Dim sql(4) As String

        ' differenza is the old quantity minus the new one. It is positive when fewer units are
        ' now sold, so stock comes back, and negative when more are sold. Zero means the quantity
        ' is unchanged and nothing is touched.
        Dim differenza As Integer = QtaTFpre - Int(TextBox21.Text)
        If differenza = 0 Then
            Exit Sub
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        query = "SELECT IDMerce FROM StatCli WHERE ID=" & TextBox19.Text
        cmd = New MySqlCommand(query, objConnection)
        rdr = cmd.ExecuteReader

        Dim ARTICOLO As Integer
        rdr.Read()
        ARTICOLO = rdr(0)
        rdr.Close()


        ' DESCR holds the CODINT value here; it is the key for the second lookup, on CampoA2.
        query = "SELECT CODBAR,CODINT FROM Merce WHERE ID=" & ARTICOLO
        cmdCalcola = New MySqlCommand(query, objConnection)
        rdrCalcola = cmdCalcola.ExecuteReader

        rdrCalcola.Read()
        CODBAR = rdrCalcola(0)
        DESCR = rdrCalcola(1).ToString
        rdrCalcola.Close()

        'verifico se esiste art in calcola e magazzino
        query = "SELECT ID FROM Magazzino"
        ' UTILIZZATA1 is the ID from the first row Magazzino returns; every Table20 query below
        ' uses it to select the warehouse through CampoN2.
        cmd2 = New MySqlCommand(query, objConnection)
        rdr22 = cmd2.ExecuteReader
        rdr22.Read()
        UTILIZZATA1 = rdr22(0)
        rdr22.Close()

        Dim NumeroRighe As Integer
        Dim NumeroRighe2 As Integer
        query = "SELECT Count(*) FROM Table20 WHERE CampoA1=@codbar AND CampoN2=" & UTILIZZATA1 & ""
        cmdCalcola = New MySqlCommand(query, objConnection)
        cmdCalcola.Parameters.AddWithValue("@codbar", CODBAR)
        rdrCalcola = cmdCalcola.ExecuteReader
        rdrCalcola.Read()
        NumeroRighe = rdrCalcola(0)
        rdrCalcola.Close()
        ' The barcode match wins; the internal-code lookup runs only when no barcode row exists
        ' for this warehouse.
        If NumeroRighe > 0 Then
            'trovato e aggiorno articolo
            query = "UPDATE Table20 SET CampoN1=CampoN1+" & differenza
            query = query & " WHERE CampoA1=@codbar AND CampoN2=" & UTILIZZATA1 & ""
            cmd2271 = New MySqlCommand(query, objConnection)
            cmd2271.Parameters.AddWithValue("@codbar", CODBAR)
            rdr2 = cmd2271.ExecuteScalar
        Else 'verifico se articolo in codint
            query = "SELECT Count(*) FROM Table20 WHERE CampoA2=@descr AND CampoN2=" & UTILIZZATA1 & ""
            cmd2 = New MySqlCommand(query, objConnection)
            cmd2.Parameters.AddWithValue("@descr", DESCR)
            rdr22 = cmd2.ExecuteReader
            rdr22.Read()
            NumeroRighe2 = rdr22(0)
            rdr22.Close()
            If NumeroRighe2 > 0 Then
                'trovato e aggiorno articolo
                query = "UPDATE Table20 SET CampoN1=CampoN1+" & differenza
                query = query & " WHERE CampoA2=@descr AND CampoN2=" & UTILIZZATA1 & ""
                cmd2271 = New MySqlCommand(query, objConnection)
                cmd2271.Parameters.AddWithValue("@descr", DESCR)
                rdr2 = cmd2271.ExecuteScalar
            Else
                'registro articolo su calcola
                query = "SELECT * FROM Merce WHERE ID=" & ARTICOLO
                ' Merce columns 3 to 18 are read by position, and each text value has its single
                ' quotes doubled because it is pasted inside quoted SQL literals below.
                Dim cmdT1 As New MySqlCommand(query, objConnection)
                Dim rdrmerce As MySqlDataReader = cmdT1.ExecuteReader
                Dim DITTA, personalizza1, personalizza2, personalizza3, personalizza4, personalizza5, personalizza6, CODEAN As String
                Dim CostoM, PrezzoM As Double
                Dim UM, PersonalizzaA5, PersonalizzaA6, PersonalizzaA7, PersonalizzaA8, PersonalizzaA9 As String

                rdrmerce.Read()
                DITTA = rdrmerce(3).ToString.Replace("'", "''")
                CostoM = rdrmerce(4).ToString.Replace("'", "''")
                personalizza1 = rdrmerce(5).ToString.Replace("'", "''")
                personalizza2 = rdrmerce(6).ToString.Replace("'", "''")
                personalizza3 = rdrmerce(7).ToString.Replace("'", "''")
                personalizza4 = rdrmerce(8).ToString.Replace("'", "''")
                PrezzoM = rdrmerce(9).ToString.Replace("'", "''")
                personalizza5 = rdrmerce(10).ToString.Replace("'", "''")
                personalizza6 = rdrmerce(11).ToString.Replace("'", "''")
                UM = rdrmerce(12).ToString.Replace("'", "''")
                PersonalizzaA5 = rdrmerce(13).ToString.Replace("'", "''")
                PersonalizzaA6 = rdrmerce(14).ToString.Replace("'", "''")
                PersonalizzaA7 = rdrmerce(15).ToString.Replace("'", "''")
                PersonalizzaA8 = rdrmerce(16).ToString.Replace("'", "''")
                PersonalizzaA9 = rdrmerce(17).ToString.Replace("'", "''")
                CODEAN = rdrmerce(18).ToString.Replace("'", "''")
                rdrmerce.Close()

                ' Column mapping: CODICE takes the Merce ID, and CampoA1 and CampoA2 take the
                ' barcode and internal code. CampoA3 to CampoA11 take the firm, six custom fields,
                ' the unit and custom field A9. CampoV1 and CampoV2 take cost and price, Note1 to
                ' Note4 take custom fields A5 to A8, and CampoN2 takes the warehouse ID.
                query = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                query &= "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                query &= "CampoV1,CampoV2,"
                query &= "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
                query &= "'" & ARTICOLO & "',@codbar,"
                query &= "@descr,'" & DITTA & "',"
                query &= "'" & personalizza1 & "','" & personalizza2 & "',"
                query &= "'" & personalizza3 & "','" & personalizza4 & "',"
                query &= "'" & personalizza5 & "','" & personalizza6 & "',"
                query &= "'" & UM & "','" & PersonalizzaA9 & "',"
                query &= "'" & CostoM & "','" & PrezzoM & "',"
                query &= "'" & PersonalizzaA5 & "','" & PersonalizzaA6 & "','" & PersonalizzaA7 & "','" & PersonalizzaA8 & "',CampoN1+" & differenza & "," & UTILIZZATA1 & ""
                query &= ")"

                Dim cmdT2 As New MySqlCommand(query, objConnection)
                cmdT2.Parameters.AddWithValue("@codbar", CODBAR)
                cmdT2.Parameters.AddWithValue("@descr", DESCR)
                Dim idins As MySqlDataAdapter = cmdT2.ExecuteScalar
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Shows the error message and appends to Error.log only when Err.Number is nonzero;
        ' otherwise the sub simply ends.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, "" & Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Writes one Movimenti row for the change in sold quantity, then optionally pushes the change
    ''' to the remote stock table, and logs the operation in Operazioni. The movement carries the
    ''' sale's date from the grid, and both warehouse fields get the first Magazzino ID.
    ''' </summary>
    Private Sub movimento()
        On Error GoTo Vedi
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd, cmdT1 As MySqlCommand
        Dim rdr, rdrtot As MySqlDataReader
        Dim MAG1 As Integer
        Dim compare1 As Integer
        Dim query, query1 As String
        Dim ARTICOLO As Integer
        Dim Data As DateTime
        Dim differenza As Integer

        query1 = "SELECT IDmerce FROM StatCli WHERE ID=" & TextBox19.Text
        cmdT1 = New MySqlCommand(query1, objConnection)
        rdrtot = cmdT1.ExecuteReader
        rdrtot.Read()
        ARTICOLO = rdrtot(0)
        rdrtot.Close()

        'leggo magazzino
        query = "SELECT ID FROM Magazzino"
        cmd = New MySqlCommand(query, objConnection)
        rdr = cmd.ExecuteReader
        rdr.Read()
        MAG1 = rdr(0)
        rdr.Close()
        Dim queryC1 As String
        Dim gg As String
        Dim mm As String
        Dim aa As String

        ' Today is only the default; it is replaced by the date read from grid column 1 of the
        ' current row.
        Data = Date.Today.Date

        ' Try to parse all elements into a valid date
        If (Date.TryParse(DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value, Data) = True) Then
        Else
            ' When the whole cell text does not parse as a date, day, month and year are cut from
            ' positions 0, 3 and 6, the dd/MM/yyyy layout that cerca writes into that column.
            gg = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString.Substring(0, 2)
            mm = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString.Substring(3, 2)
            aa = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString.Substring(6, 4)
            Data = New Date(aa, mm, gg)
        End If

        'se art variato in cal reale
        differenza = QtaTFpre - Int(TextBox21.Text)

        ' An unchanged quantity means no movement is written, no sync runs and nothing is logged.
        If differenza = 0 Then
            Exit Sub
        ElseIf differenza < 0 Then
            ' A larger sold quantity gives a negative differenza, stored as a SCARICO of its
            ' absolute value: going from 5 to 8 gives -3 and a SCARICO of 3. A smaller quantity
            ' becomes a CARICO: going from 5 to 3 gives a CARICO of 2.
            compare1 = differenza * -1

            queryC1 = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & ARTICOLO & "','" & Data & "','SCARICO','" & compare1 & "','" & MAG1 & "','" & MAG1 & "')"

            Dim cmdComM = New MySqlCommand(queryC1, objConnection)
            Dim idComando = cmdComM.ExecuteScalar

        Else
            compare1 = differenza

            queryC1 = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & ARTICOLO & "','" & Data & "','CARICO','" & compare1 & "','" & MAG1 & "','" & MAG1 & "')"

            Dim cmdComM = New MySqlCommand(queryC1, objConnection)
            Dim idComando = cmdComM.ExecuteScalar

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'inserimento nella tabella dati internet del movimento e sincronizzazione delle quantita
        If ModuloROL = 1 Then
            ConnessioneInternet()
            ' The low three bits of the wininet flags (modem, LAN, proxy) must show a connection;
            ' the sync additionally needs a non-empty IDRete.
            If (Connessione = True And (StatoInternet And &H7) <> 0) Then
                If IDRete <> "" Then
                    sincronizza()
                End If
            Else
                ' Without a connection, the user is warned that the change stays local and the
                ' form is closed.
                MsgBox("Nessuna connessione Internet!" & Chr(13) & "La merce sarà caricata solamente in locale.", MsgBoxStyle.Critical)
                Me.Close()
            End If
        End If




        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '******************inserimento nel registro operazioni**********************
        Dim UTENTE As String = Principale.TextBox6.Text
        UTENTE = UTENTE.Replace("'", "''")
        ' Quotes in TextBox1 are doubled for the SQL literal and restored after the insert, so the
        ' box shows its original text again.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")


        ' Ora is the formatted date plus hour, minute and second, without zero padding. Testo
        ' records TextBox1 (the grand total from cerca), the moved quantity and DateTimePicker1's
        ' value.
        Dim QUERYoperaz As String = ("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & Now.Second & "','Movimento Mod VENDITA merce: " & TextBox1.Text & "  Q.tà " & compare1 & "  Data " & DateTimePicker1.Value & "','" & UTENTE & "')")
        Dim cmcomman = New MySqlCommand(QUERYoperaz, objConnection)
        Dim iden = cmcomman.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Vedi:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, "" & Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Calls wininet's InternetGetConnectedState and keeps both its result and the flags word for
    ''' movimento's check.
    ''' </summary>
    Private Sub ConnessioneInternet()
        'verifica connessione internet
        Dim DESC As Integer
        Connessione = InternetGetConnectedState(DESC, 0)
        StatoInternet = DESC
    End Sub
    ''' <summary>
    ''' Applies the quantity change to this shop's row in the remote TAB table. It reads the barcode
    ''' and Campo1 of the sold item from the main database and closes that connection. On the second
    ''' connection it then adds differenza to the existing Qt, or inserts a new row with Qt equal to
    ''' differenza.
    ''' </summary>
    Private Sub sincronizza()
        Dim query As String = ""
        Dim cmd, cmdT1 As MySqlCommand
        Dim rdr, rdrtot2 As MySqlDataReader
        Dim differenza As Integer
        Dim CODBAR, DESCR As String


        differenza = QtaTFpre - Int(TextBox21.Text)
        If differenza = 0 Then
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        query = "SELECT IDMerce FROM StatCli WHERE ID=" & TextBox19.Text
        cmdT1 = New MySqlCommand(query, objConnection)
        rdrtot2 = cmdT1.ExecuteReader
        rdrtot2.Read()
        Dim IDmerce As Integer = rdrtot2(0)
        rdrtot2.Close()

        query = "SELECT CODBAR,Campo1 FROM Merce WHERE ID=" & IDmerce
        cmd = New MySqlCommand(query, objConnection)
        rdr = cmd.ExecuteReader

        rdr.Read()

        CODBAR = rdr(0).ToString
        DESCR = rdr(1).ToString
        rdr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'CONNESSIONE INTERNET

        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        ' Backticks inside IDRete are doubled and the whole name is wrapped in backticks, so it
        ' stays a single quoted identifier; an IDRete of 12 gives `TAB12`.
        Dim Tabella As String = "`TAB" & IDRete.Replace("`", "``") & "`"

        'se il prodotto è in tabella in locale (exist=1)sincronizzo altrimenti lo inserisco
        query = "SELECT count(*) FROM " & Tabella & " WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
        cmdT1 = New MySqlCommand(query, objConnection3)
        cmdT1.Parameters.AddWithValue("@codbar", CODBAR)
        cmdT1.Parameters.AddWithValue("@nomelocale", NomeLocale)
        rdrtot2 = cmdT1.ExecuteReader
        rdrtot2.Read()
        Dim exist As Integer = rdrtot2(0)
        rdrtot2.Close()


        'prima vendita decurto la giacenza, se la rivendo e gia presente la magg.
        If exist > 0 Then
            query = "SELECT Qt FROM " & Tabella & " WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
            cmdT1 = New MySqlCommand(query, objConnection3)
            cmdT1.Parameters.AddWithValue("@codbar", CODBAR)
            cmdT1.Parameters.AddWithValue("@nomelocale", NomeLocale)
            rdrtot2 = cmdT1.ExecuteReader
            rdrtot2.Read()
            Dim idQ As Integer = rdrtot2(0)
            rdrtot2.Close()

            ' The new stock is the remote Qt plus differenza; for example, Qt 10 with differenza
            ' -3 becomes 7.
            Dim B As Integer = idQ + differenza

            ' Data is written as year-month-day from today's date, with month and day not
            ' zero-padded.
            query = "UPDATE " & Tabella & " SET `Qt`='" & B & " ', Data='" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "' WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"

            Dim cmd2Y As New MySqlCommand(query, objConnection3)
            cmd2Y.Parameters.AddWithValue("@codbar", CODBAR)
            cmd2Y.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim id2Y1 As MySqlDataAdapter = cmd2Y.ExecuteScalar
        Else
            ' A shop with no row yet gets one whose Qt is differenza itself, with NULL passed for
            ' ID.
            query = "INSERT INTO " & Tabella & " (`ID`, `Qt`, `CodBar`, `Descr`, `NomeLocale`, `Data`) VALUES "
            query = query & "(NULL,'" & differenza & "',@codbar,@descr,@nomelocale,'" & Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "');"
            Dim cmd2Y As New MySqlCommand(query, objConnection3)
            cmd2Y.Parameters.AddWithValue("@codbar", CODBAR)
            cmd2Y.Parameters.AddWithValue("@descr", DESCR)
            cmd2Y.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Dim id2Y1 As MySqlDataAdapter = cmd2Y.ExecuteScalar
        End If

        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Moves fidelity points from the old sale values to the new ones for the sale's customer. This
    ''' happens only when TessereFidelity has at least one row for that IDCliente, and every such
    ''' row is updated.
    ''' </summary>
    Private Sub modTesseraFidelity()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String = "SELECT IDCliente FROM StatCli WHERE ID=" & TextBox19.Text
        Dim cmdT1 As New MySqlCommand(query, objConnection)
        Dim rdrtot2 As MySqlDataReader = cmdT1.ExecuteReader
        rdrtot2.Read()
        Dim IDCliente As Integer = rdrtot2(0)
        rdrtot2.Close()

        query = "SELECT count(*) FROM TessereFidelity WHERE IDCliente='" & IDCliente & "'"
        Dim cmd As New MySqlCommand(query, objConnection)
        Dim rdr1 As MySqlDataReader = cmd.ExecuteReader
        rdr1.Read()
        Dim QtaTOT As Integer = rdr1(0)
        rdr1.Close()

        If QtaTOT > 0 Then 'se cliente esiste nel database tessere fidelity

            Dim VECCHIO, VECCHIO2, VECCHIO3, VECCHIO4 As Integer

            ' The points removed come from the pre-edit snapshot, with amount = price × quantity:
            ' PuntiA1 loses amount/10, PuntiA2 the quantity, PuntiA3 the amount and PuntiA10
            ' amount/50, each rounded by CInt. For example, price 10 and quantity 4 give amount
            ' 40, so 4, 4, 40 and 1 (0.8 rounded) are subtracted.
            VECCHIO = CInt(CostoTFpre * QtaTFpre / 10)
            VECCHIO2 = QtaTFpre
            VECCHIO3 = CInt(CostoTFpre * QtaTFpre)
            VECCHIO4 = CInt(CostoTFpre * QtaTFpre / 50)

            query = "UPDATE TessereFidelity SET PuntiA1=PuntiA1-" & VECCHIO & ",PuntiA2=PuntiA2-" & VECCHIO2 & ",PuntiA3=PuntiA3-" & VECCHIO3 & ",PuntiA10=PuntiA10-" & VECCHIO4 & ""
            query = query & " WHERE IDCliente='" & IDCliente & "'"
            Dim cmd1 As New MySqlCommand(query, objConnection)
            Dim rdrD1 As MySqlDataAdapter = cmd1.ExecuteScalar

            ' The same four point values are then added from the edited fields. Int drops any
            ' decimal part of TextBox20 and TextBox21 before multiplying, and the divisions are
            ' rounded when stored in the Integer variables.
            VECCHIO = Int(TextBox20.Text) * Int(TextBox21.Text) / 10
            VECCHIO2 = Int(TextBox21.Text)
            VECCHIO3 = Int(TextBox20.Text) * Int(TextBox21.Text)
            VECCHIO4 = Int(TextBox20.Text) * Int(TextBox21.Text) / 50

            query = "UPDATE TessereFidelity SET PuntiA1=PuntiA1+" & VECCHIO & ",PuntiA2=PuntiA2+" & VECCHIO2 & ",PuntiA3=PuntiA3+" & VECCHIO3 & ",PuntiA10=PuntiA10+" & VECCHIO4 & ""
            query = query & " WHERE IDCliente='" & IDCliente & "'"
            Dim cmd2 As New MySqlCommand(query, objConnection)
            Dim rdrD2 As MySqlDataAdapter = cmd2.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    ''' <summary>
    ''' Writes the edited unit price, quantity, CH flag and payment mode to the StatCli row whose ID
    ''' is in TextBox19, using parameters, then logs the change in Operazioni.
    ''' </summary>
    Private Sub modificaStat()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String
        Dim cmd1, cmd2 As MySqlCommand
        Dim rdr2 As MySqlDataAdapter
        Dim prezzovenorig As Double = 0.0
        Dim qtavenorig As Integer = 0
        Dim abilita As String = "S"


        ' A price or quantity that cannot be converted falls back to zero instead of stopping the
        ' save.
        Try
            prezzovenorig = TextBox20.Text
        Catch ex As Exception
            prezzovenorig = "0,00"
        End Try
        Try
            qtavenorig = TextBox21.Text
        Catch ex As Exception
            qtavenorig = 0
        End Try

        ' CheckBox3 maps to CH: checked is S and unchecked is N. cerca draws N rows in blue and
        ' hides them from non-administrators.
        If CheckBox3.Checked Then abilita = "S" Else abilita = "N"

        ' The payment mode defaults to Contanti (RadioButton3); RadioButton4 and RadioButton5
        ' select Assegni and Carta, the same texts cerca totals on.
        Dim Modalita As String = "Contanti"
        If RadioButton4.Checked Then
            Modalita = "Assegni"
        End If
        If RadioButton5.Checked Then
            Modalita = "Carta"
        End If

        ' This overwrites Qta, but QtaTFpre still holds the old quantity, so movimento,
        ' CALCOLASTATICO and modTesseraFidelity can still compute the change afterwards.
        query = "UPDATE StatCli SET Prezzo=@prezzo,Qta=@qta,CH=@ch, PAG=@pag WHERE ID=@id"
        cmd1 = New MySqlCommand(query, objConnection)
        cmd1.Parameters.AddWithValue("@prezzo", prezzovenorig)
        cmd1.Parameters.AddWithValue("@qta", qtavenorig)
        cmd1.Parameters.AddWithValue("@ch", abilita)
        cmd1.Parameters.AddWithValue("@pag", Modalita)
        cmd1.Parameters.AddWithValue("@id", TextBox19.Text)
        rdr2 = cmd1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '******************inserimento nel registro operazioni**********************
        Dim UTENTE As String = Principale.TextBox6.Text
        UTENTE = UTENTE.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")

        ' The log text holds grid column 2 of the current row, TextBox1, and the new quantity,
        ' unit price and payment mode.
        Dim QUERYoperaz As String = ("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & Now.Second & "','Modificata operazione Vendita Cli: " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & TextBox1.Text.Replace("'", "''") & " IN Q.tà " & qtavenorig & " P.zzo Un" & prezzovenorig & " Mod Pag " & Modalita & "','" & UTENTE & "')")
        Dim cmcomman = New MySqlCommand(QUERYoperaz, objConnection)
        Dim iden = cmcomman.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the edit inputs to the defaults that modificaStat maps to S and Contanti. Clearing
    ''' TextBox19 makes Button14_Click do nothing until another row is loaded.
    ''' </summary>
    Private Sub cancMOD()
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        CheckBox3.Checked = True
        RadioButton3.Checked = True
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    ''' <summary>
    ''' A left click on a non-empty grid loads DataGridView1.CurrentRow for editing and enables the
    ''' save button.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = MouseButtons.Left And DataGridView1.Rows.Count > 0 Then
            caricaPERmodifica()
            Button14.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the sale whose ID is in grid column 0 of the current row into the edit fields. It also
    ''' snapshots the stored price (column 4) and quantity (column 7) into CostoTFpre and QtaTFpre
    ''' for the later difference calculations.
    ''' </summary>
    Private Sub caricaPERmodifica()
        TextBox19.Text = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As String = "SELECT * FROM StatCli WHERE ID=" & TextBox19.Text
        Dim cmdT1 As New MySqlCommand(query, objConnection)
        Dim rdr As MySqlDataReader = cmdT1.ExecuteReader
        rdr.Read()
        TextBox21.Text = rdr(7)
        TextBox20.Text = rdr(4)
        CostoTFpre = rdr(4)
        QtaTFpre = rdr(7)

        If rdr(8).ToString = "S" Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If
        ' The payment mode text selects the matching radio button; any other text leaves the
        ' buttons as they were.
        Dim dfgh As String = rdr(9).ToString
        Select Case dfgh
            Case "Contanti"
                RadioButton3.Checked = True
            Case "Assegni"
                RadioButton4.Checked = True
            Case "Carta"
                RadioButton5.Checked = True
        End Select

        rdr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
