' Lists sales records from the local Access database for a date range, optionally for one
' customer, and totals them by payment method. It also lets the user edit one sale's price,
' quantity, CH flag and payment method. Clicking a grid row loads the sale and keeps its previous
' price and quantity. Saving rewrites the record and logs it, books a stock movement for the
' quantity difference, and may adjust Table20 stock and a remote MySQL table. It then rebalances
' the customer's loyalty points and re-queries. All Access work shares one OleDb connection, which
' each method opens only when it is closed.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.IO

Public Class SituazioneVendite

    ''' <summary>
    ''' Jet connection string built from the database path in Principale.TextBox5 when the form is
    ''' constructed. Every Access query in the form goes through this single connection, so a method
    ''' that leaves it open does not affect the next one, which only opens it when closed.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' MySQL connection built at construction from the host, database, user and password fields on
    ''' Principale; only sincronizza uses it, opening and closing it around the remote update.
    ''' </summary>
    Dim objConnection3 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Connection flags written by ConnessioneInternet and tested in movimento together with
    ''' Connessione.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ''' <summary>
    ''' Network identifier and local name are copied once at construction, so later edits on
    ''' Principale are not seen here; IDRete becomes part of the remote table name in sincronizza,
    ''' and an empty value skips synchronisation.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text
    Dim NomeLocale As String = Principale.TextBoxLocal.Text
    Public WithEvents TCP00 As New WebClient
    ''' <summary>
    ''' Running totals per payment method, reset and summed by cerca.
    ''' </summary>
    Dim TOTcontanti As Double
    Dim TOTAssegni As Double
    Dim TOTCarta As Double
    ''' <summary>
    ''' Unit price and quantity of the selected sale before editing, set by caricaPERmodifica;
    ''' movimento, CALCOLASTATICO, sincronizza and modTesseraFidelity compare them with the edited
    ''' values in TextBox20 and TextBox21.
    ''' </summary>
    Dim CostoTFpre As Double
    Dim QtaTFpre As Integer
    ''' <summary>
    ''' Set to 1 by ControllaROL when exactly one matching ROL row exists; turns on the internet
    ''' check and remote synchronisation in movimento.
    ''' </summary>
    Dim ModuloROL As Integer = 0
    ''' <summary>
    ''' Set to 1 by controllo2_0 when exactly one Table19 row has CODICE '2.0'; turns on
    ''' CALCOLASTATICO when saving.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer = 0

    ''' <summary>
    ''' WinInet call that returns whether the machine reports an internet connection and writes its
    ''' connection flags into Description.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")> _
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Load runs before Shown, so the ROL state and the customer list are ready before controllo2_0
    ''' sets the 2.0 flag.
    ''' </summary>
    Private Sub SituazioneVendite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ControllaROL()
        riempicomboclienti()
    End Sub
    ''' <summary>
    ''' Field initializer: the array is sized during construction by calling NumeroClienti, which
    ''' opens the Access connection at that moment; with 10 customers it gets indexes 0 to 11.
    ''' </summary>
    Dim CLIENTE(NumeroClienti() + 1) As Integer
    ''' <summary>
    ''' Counts Anagrafica rows with one reader and leaves the connection open; with no declared
    ''' return type the count comes back as Object.
    ''' </summary>
    Public Function NumeroClienti()
        Dim Comando As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim Conta As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CMD = "SELECT Count(*) FROM Anagrafica"
        Comando = New OleDbCommand(CMD, objConnection)
        Dr = Comando.ExecuteReader()
        Dr.Read()
        Conta = CInt(Dr(0))
        Dr.Close()
        Return Conta
    End Function
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        cerca()
    End Sub
    ''' <summary>
    ''' The two pickers clamp each other so the start never passes the end: a start moved past the
    ''' end snaps back to the end, and an end moved before the start snaps to the start.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Value.Date > DateTimePicker2.Value.Date Then DateTimePicker1.Value = DateTimePicker2.Value
    End Sub
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If DateTimePicker2.Value.Date < DateTimePicker1.Value.Date Then DateTimePicker2.Value = DateTimePicker1.Value
    End Sub
    ''' <summary>
    ''' Rebuilds the grid: a count query first sizes the grid, then the row query fills cells by
    ''' index and adds each line amount to its payment total.
    ''' </summary>
    Private Sub cerca()
        DataGridView1.Rows.Clear()
        TOTcontanti = 0
        TOTAssegni = 0
        TOTCarta = 0
        Dim Comando As OleDbCommand
        Dim Stringa As String
        Dim DATA1 As Date = DateTimePicker1.Value
        ' Dates are written month/day/year for Jet #...# literals, e.g. day 5 of month 3 becomes
        ' 3/5/ followed by the year; the time part of the pickers is dropped.
        Dim D1 As String = DATA1.Month & "/" & DATA1.Day & "/" & DATA1.Year
        Dim DATA2 As Date = DateTimePicker2.Value
        Dim D2 As String = DATA2.Month & "/" & DATA2.Day & "/" & DATA2.Year
        Dim Dr As OleDbDataReader
        Dim Quanti As Integer
        Stringa = ""
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim ricerca As String = ""
        ' The customer filter compares NomeCli with the combo text, with single quotes doubled so
        ' the name stays inside the SQL string.
        If CheckBox1.Checked = True Then
            ricerca = " AND NomeCli='" & ComboBox1.Text.Replace("'", "''") & "'"
        End If
        ' Only when Principale.TextBox1 reads "Amministratore" are rows with CH other than 'S'
        ' included. The count and row queries use the same filter, so the pre-sized grid matches
        ' the rows read.
        If Principale.TextBox1.Text = "Amministratore" Then ' Amministratore
            Stringa = "SELECT count(*) FROM StatCli WHERE DATA>=#" & D1 & "# AND DATA<=#" & D2 & "# " & ricerca
        Else
            Stringa = "SELECT count(*) FROM StatCli WHERE DATA>=#" & D1 & "# AND DATA<=#" & D2 & "# AND CH='S' " & ricerca
        End If
        Comando = New OleDbCommand(Stringa, objConnection)
        Dr = Comando.ExecuteReader()
        Dr.Read()
        Quanti = CInt(Dr(0))
        Dr.Close()

        If Quanti > 0 Then
            ' Rows are added up front so the loop can address them by index; when nothing matches,
            ' the grid stays empty and the total boxes keep their previous values.
            DataGridView1.Rows.Add(Quanti)
            If Principale.TextBox1.Text = "Amministratore" Then ' Amministratore
                Stringa = "SELECT * FROM StatCli WHERE DATA>=#" & D1 & "# AND DATA<=#" & D2 & "#" & ricerca
            Else
                Stringa = "SELECT * FROM StatCli WHERE DATA>=#" & D1 & "# AND DATA<=#" & D2 & "# AND CH='S'" & ricerca
            End If
            Dim Comando3 As OleDbCommand
            Dim Dr3 As OleDbDataReader
            Comando3 = New OleDbCommand(Stringa, objConnection)
            Dr3 = Comando3.ExecuteReader()
            Dim cont As Integer
            Dim MAX As Integer
            cont = 0
            MAX = Quanti - 1
            For conta As Integer = cont To MAX
                Dr3.Read()
                ' Column 8 is the CH flag written by modificaStat; rows with 'N', which only the
                ' administrator query returns, are drawn in blue.
                If Dr3(8).ToString = "N" Then DataGridView1.Rows(conta).DefaultCellStyle.ForeColor = Color.Blue
                DataGridView1(0, conta).Value = Dr3(0)
                ' Grid column 1 joins source columns 5 and 6 with " / "; movimento later reads the
                ' start of this cell as the movement date.
                DataGridView1(1, conta).Value = Dr3(5) & " / " & Dr3(6)
                DataGridView1(2, conta).Value = Dr3(11)
                DataGridView1(3, conta).Value = Dr3(3)
                DataGridView1(4, conta).Value = Dr3(7)
                ' Line amount is unit price (column 4) times quantity (column 7) rounded to 2
                ' decimals, e.g. 2.5 × 3 = 7.5.
                DataGridView1(5, conta).Value = Math.Round(Dr3(4) * Dr3(7), 2)
                DataGridView1(6, conta).Value = Dr3(9)
                Dim Pagamento As String = Dr3(9).ToString
                ' Only the exact strings Contanti, Assegni and Carta add to a total; a row with
                ' any other payment value is listed but counted in no total, including the grand
                ' total.
                Select Case Pagamento
                    Case "Contanti" : TOTcontanti += DataGridView1(5, conta).Value
                    Case "Assegni" : TOTAssegni += DataGridView1(5, conta).Value
                    Case "Carta" : TOTCarta += DataGridView1(5, conta).Value
                End Select
            Next
            Dr3.Close()

            TextBox2.Text = TOTcontanti
            TextBox3.Text = TOTAssegni
            TextBox4.Text = TOTCarta
            ' Grand total is the sum of the three payment totals.
            TextBox1.Text = TOTcontanti + TOTAssegni + TOTCarta
        End If
    End Sub

    ''' <summary>
    ''' Runs after Load and sets the flag that decides whether saving also updates Table20.
    ''' </summary>
    Private Sub SituazioneVendite_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call controllo2_0()
    End Sub
    ''' <summary>
    ''' The count is held as Object and compared with 1 through late binding; any count other than
    ''' exactly 1, including 0, sets controlloDUE_ZERO to 0.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim EsisteTabella As Object
        Dim Stringa = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        Comando = New OleDbCommand(Stringa, objConnection)
        Dr = Comando.ExecuteReader()
        Dr.Read()
        EsisteTabella = Dr(0)
        Dr.Close()
        If EsisteTabella = 1 Then controlloDUE_ZERO = 1 Else controlloDUE_ZERO = 0
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Each combo item is added in the same loop step that stores its customer ID in CLIENTE(m), so
    ''' combo index m maps to CLIENTE(m). A non-empty RagioneSociale shows as "RagioneSociale
    ''' (Cognome Nome)"; otherwise the item is "Cognome Nome".
    ''' </summary>
    Private Sub riempicomboclienti()
        ' Any runtime error jumps to Errore, which shows a message and appends the day/month/year,
        ' time, error number and description to Error.log in the application folder.
        On Error GoTo Errore
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Stringa As String = "SELECT count(*) FROM Anagrafica"
        Dim cmd As New OleDbCommand(Stringa, objConnection)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        dr.Read()
        Dim quanti As Integer = CInt(dr(0))
        dr.Close()
        If quanti > 0 Then
            Stringa = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd1 As New OleDbCommand(Stringa, objConnection)
            Dim dr1 As OleDbDataReader = cmd1.ExecuteReader

            ' The loop reads as many rows as the earlier count returned, with both queries run
            ' back to back on the same connection.
            For m As Integer = 0 To quanti - 1
                dr1.Read()
                If dr1(1).ToString <> "" Then
                    ComboBox1.Items.Add(dr1(1) & " (" & dr1(2) & " " & dr1(3) & ")")
                Else
                    ComboBox1.Items.Add(dr1(2) & " " & dr1(3))
                End If
                Me.CLIENTE(m) = CInt(dr1(0))
            Next m
            dr1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Err.Number converts to Boolean, so any nonzero number is True. On the normal path it is
        ' 0 and execution falls through to Errore, where the same zero check does nothing.
        Dim EsisteMessaggio As Boolean = Err.Number
        If EsisteMessaggio = True Then
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString + (Chr(13) & Chr(10)) + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + (Chr(13) & Chr(10)) + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Marking every key press as handled blocks typing in the combo, so only list items can be
    ''' chosen.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Save sequence for the selected sale, and the order matters. modificaStat writes the new
    ''' values first. movimento still needs DataGridView1.CurrentRow, and every later step needs
    ''' TextBox19/20/21 and the pre-edit fields. So cancMOD clears the editor only after them, and
    ''' cerca rebuilds the grid last.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button14.Click
        If TextBox19.Text <> "" Then
            modificaStat()
            movimento()
            If controlloDUE_ZERO = 1 Then Call CALCOLASTATICO() ' Modifica dei dati su Magazzino
            modTesseraFidelity()
            cancMOD()
            Button14.Enabled = False
            DataGridView1.Rows.Clear()
            cerca()
        End If
    End Sub
    ''' <summary>
    ''' Adjusts warehouse stock in Table20 by old quantity minus new quantity. For example, old 5
    ''' and new 2 adds 3, and old 5 and new 8 adds -3; equal quantities return at once.
    ''' </summary>
    Private Sub CALCOLASTATICO()
        Dim QuantitaTOTALE As Integer
        QuantitaTOTALE = QtaTFpre - Int(TextBox21.Text)
        If QuantitaTOTALE = 0 Then
            Exit Sub
        Else
            ' Devo modificare lo Static Cliente
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim Comando As OleDbCommand
            Dim Comando1 As OleDbCommand
            Dim Comando2 As OleDbCommand
            Dim Comando3 As OleDbCommand
            Dim Dr As OleDbDataReader
            Dim Dr1 As OleDbDataReader
            Dim Dr2 As OleDbDataReader
            Dim Dr3 As OleDbDataReader
            Dim Stringa As String
            Dim CODBAR As String
            Dim CODINT As String
            Dim ArticoloID As Integer
            Dim MagazzinoID As Integer
            ' The sale row gives the article ID, whose barcode and internal code are then read
            ' from Merce.
            Stringa = "SELECT IDMerce FROM StatCli WHERE ID=" & TextBox19.Text
            Comando = New OleDbCommand(Stringa, objConnection)
            Dr = Comando.ExecuteReader()
            Dr.Read()
            ArticoloID = CInt(Dr(0))
            Dr.Close()
            '*** Cerco CODBAR e CODINT
            Stringa = "SELECT CODBAR,CODINT FROM Merce WHERE ID=" & ArticoloID
            Comando3 = New OleDbCommand(Stringa, objConnection)
            Dr3 = Comando3.ExecuteReader()
            Dr3.Read()
            CODBAR = Dr3(0)
            CODINT = Dr3(1).ToString.Replace("'", "''")
            Dr3.Close()

            ' Only the first row read from Magazzino is used as the warehouse ID.
            Stringa = "SELECT ID FROM Magazzino"
            Comando1 = New OleDbCommand(Stringa, objConnection)
            Dr1 = Comando1.ExecuteReader()
            Dr1.Read()
            MagazzinoID = CInt(Dr1(0))
            Dr1.Close()

            Dim Tabella20 As Integer
            ' The stock row is looked up by barcode in CampoA1 for this warehouse. Failing that,
            ' it is looked up by internal code in CampoA2, and if neither exists a new row is
            ' inserted.
            Stringa = "SELECT Count(*) FROM Table20 WHERE CampoA1='" & CODBAR & "' AND CampoN2=" & MagazzinoID & ""
            Comando2 = New OleDbCommand(Stringa, objConnection)
            Dr2 = Comando2.ExecuteReader()
            Dr2.Read()
            Tabella20 = CInt(Dr2(0))
            Dr2.Close()
            If Tabella20 > 0 Then
                Stringa = "UPDATE Table20 SET CampoN1=CampoN1+" & QuantitaTOTALE
                Stringa = Stringa & " WHERE CampoA1='" & CODBAR & "' AND CampoN2=" & MagazzinoID & ""
                Dim Comando5 As New OleDbCommand(Stringa, objConnection)
                ' ExecuteScalar runs the UPDATE; the statement returns no result set, so the
                ' assigned variable is never used.
                Dim Dr5 As OleDbDataAdapter = Comando5.ExecuteScalar()
            Else
                Dim TabellaArticoliMagazzino As Integer
                Stringa = "SELECT Count(*) FROM Table20 WHERE CampoA2='" & CODINT & "' AND CampoN2=" & MagazzinoID & ""
                Dim Comando4 As New OleDbCommand(Stringa, objConnection)
                Dim Dr4 As OleDbDataReader = Comando4.ExecuteReader()
                Dr4.Read()
                TabellaArticoliMagazzino = CInt(Dr4(0))
                Dr4.Close()
                If TabellaArticoliMagazzino > 0 Then
                    Stringa = "UPDATE Table20 SET CampoN1=CampoN1+" & QuantitaTOTALE
                    Stringa = Stringa & " WHERE CampoA2='" & CODINT & "' AND CampoN2=" & MagazzinoID & ""
                    Dim Comando5 As New OleDbCommand(Stringa, objConnection)
                    Dim Dr5 As OleDbDataAdapter = Comando5.ExecuteScalar()
                Else
                    ' A new Table20 row copies columns 3 to 18 of the Merce row; columns 4 and 9
                    ' are converted to Double, and the rest are kept as text with quotes doubled.
                    Stringa = "SELECT * FROM Merce WHERE ID=" & ArticoloID
                    Dim Comando6 As New OleDbCommand(Stringa, objConnection)
                    Dim Dr6 As OleDbDataReader = Comando6.ExecuteReader()
                    Dr6.Read()

                    Dim Campo1 As String = Dr6(3).ToString.Replace("'", "''")
                    Dim Campo21 As Double = Dr6(4).ToString.Replace("'", "''")
                    Dim Campo2 As String = Dr6(5).ToString.Replace("'", "''")
                    Dim Campo3 As String = Dr6(6).ToString.Replace("'", "''")
                    Dim Campo4 As String = Dr6(7).ToString.Replace("'", "''")
                    Dim Campo5 As String = Dr6(8).ToString.Replace("'", "''")
                    Dim Campo56 As Double = Dr6(9).ToString.Replace("'", "''")
                    Dim Campo6 As String = Dr6(10).ToString.Replace("'", "''")
                    Dim Campo7 As String = Dr6(11).ToString.Replace("'", "''")
                    Dim Campo8 As String = Dr6(12).ToString.Replace("'", "''")
                    Dim Campo9 As String = Dr6(13).ToString.Replace("'", "''")
                    Dim Campo10 As String = Dr6(14).ToString.Replace("'", "''")
                    Dim Campo11 As String = Dr6(15).ToString.Replace("'", "''")
                    Dim Campo12 As String = Dr6(16).ToString.Replace("'", "''")
                    Dim Campo13 As String = Dr6(17).ToString.Replace("'", "''")
                    Dim Campo14 As String = Dr6(18).ToString.Replace("'", "''")
                    Dr6.Close()

                    Stringa = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                    Stringa += "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                    Stringa += "CampoV1,CampoV2,"
                    Stringa += "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
                    Stringa = Stringa & "'" & ArticoloID & "','" & CODBAR & "',"
                    Stringa = Stringa & "'" & CODINT & "','" & Campo1 & "',"
                    Stringa = Stringa & "'" & Campo2 & "','" & Campo3 & "',"
                    Stringa = Stringa & "'" & Campo4 & "','" & Campo5 & "',"
                    Stringa = Stringa & "'" & Campo6 & "','" & Campo7 & "',"
                    Stringa = Stringa & "'" & Campo8 & "','" & Campo13 & "',"
                    Stringa = Stringa & "'" & Campo21 & "','" & Campo56 & "',"
                    ' CampoN1 starts at the quantity difference itself, which is negative when the
                    ' quantity was raised, and CampoN2 holds the warehouse ID.
                    Stringa = Stringa & "'" & Campo9 & "','" & Campo10 & "','" & Campo11 & "','" & Campo12 & "'," & QuantitaTOTALE & "," & MagazzinoID & ""
                    Stringa = Stringa & ")"
                    Dim Comando5 As New OleDbCommand(Stringa, objConnection)
                    Dim Dr5 As OleDbDataAdapter = Comando5.ExecuteScalar()
                End If
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' This method sets no On Error handler, so an exception leaves it before this check
            ' and passes to the caller.
            Dim EsisteMessaggio As Boolean = Err.Number
            If EsisteMessaggio = True Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + (Chr(13) & Chr(10)) + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Books a stock movement for the edited sale in Movimenti, optionally synchronises the remote
    ''' table, and then logs the change in Operazioni.
    ''' </summary>
    Private Sub movimento()
        On Error GoTo Errore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Stringa As String
        Dim Comando As OleDbCommand
        Dim Comando1 As OleDbCommand
        Dim Comando4 As OleDbCommand
        Dim Comando5 As OleDbCommand
        Dim Dr1 As OleDbDataReader
        Dim Dr As OleDbDataReader
        Dim ArticoloID As Integer
        Dim Magazzino As Integer
        ' The article ID and the first warehouse ID are read here independently of CALCOLASTATICO.
        Stringa = "SELECT IDmerce FROM StatCli WHERE ID=" & TextBox19.Text
        Comando1 = New OleDbCommand(Stringa, objConnection)
        Dr = Comando1.ExecuteReader()
        Dr.Read()
        ArticoloID = CInt(Dr(0))
        Dr.Close()

        Stringa = "SELECT ID FROM Magazzino"
        Comando = New OleDbCommand(Stringa, objConnection)
        Dr1 = Comando.ExecuteReader()
        Dr1.Read()
        Magazzino = CInt(Dr1(0))
        Dr1.Close()

        Dim Oggi As New Date
        Oggi = Date.Now.Date
        ' TryParse writes into Oggi, so on success the text of grid column 1 becomes the movement
        ' date. Otherwise the text is read as dd/mm/yyyy from fixed positions 0–1, 3–4 and 6–9.
        If Date.TryParse(DataGridView1(1, DataGridView1.CurrentRow.Index).Value, Oggi) Then ' Trasforma le stringhe in DATE
        Else
            Dim Giorno1 As String = DataGridView1(1, DataGridView1.CurrentRow.Index).Value.ToString.Substring(0, 2)
            Dim Mese1 As String = DataGridView1(1, DataGridView1.CurrentRow.Index).Value.ToString.Substring(3, 2)
            Dim Anno1 As String = DataGridView1(1, DataGridView1.CurrentRow.Index).Value.ToString.Substring(6, 4)
            Oggi = New Date(Anno1, Mese1, Giorno1)
        End If
        Dim differenza As Integer
        ' For example, previous quantity 5 and new 8 gives -3 and a 'SCARICO' of 3, while previous
        ' 5 and new 2 gives 3 and a 'CARICO' of 3. Equal quantities write no movement, no sync and
        ' no log.
        differenza = QtaTFpre - Int(TextBox21.Text)
        If differenza = 0 Then
        Else
            Dim Quantita As Integer

            If differenza < 0 Then ' carica
                Quantita = differenza * -1
                ' Magazzino1 and Magazzino2 both receive the same warehouse ID.
                Stringa = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & ArticoloID & "','" & Oggi & "','SCARICO','" & Quantita & "','" & Magazzino & "','" & Magazzino & "')"
                Comando4 = New OleDbCommand(Stringa, objConnection)
                Dim Dr4 As OleDbDataAdapter = Comando4.ExecuteScalar()
            Else ' scarico
                Quantita = differenza
                Stringa = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & ArticoloID & "','" & Oggi & "','CARICO','" & Quantita & "','" & Magazzino & "','" & Magazzino & "')"
                Comando4 = New OleDbCommand(Stringa, objConnection)
                Dim Dr4 As OleDbDataAdapter = Comando4.ExecuteScalar()
            End If
            ' The Access connection is closed before the remote sync and reopened afterwards for
            ' the log insert.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If ModuloROL = 1 Then
                Call ConnessioneInternet()
                ' Sync needs both a True result and at least one of the low three WinInet flag
                ' bits (modem, LAN or proxy); an empty IDRete skips it without a message.
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    If IDRete <> "" Then ' carica merce sul server
                        Call sincronizza()
                    End If
                Else
                    MsgBox("Nessuna connessione Internet!" & Chr(13) & "La merce sarà caricata solamente in locale.", MsgBoxStyle.Critical)
                    ' Close is requested on the form, but this method keeps running and still
                    ' writes the log entry.
                    Close()
                End If
            End If

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim UTENTE As String = Principale.TextBox6.Text
            UTENTE = UTENTE.Replace("'", "''")
            ' TextBox1 holds the grand total from cerca; its quotes are doubled only while the SQL
            ' is built and are restored right after the insert.
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            Stringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Movimento Mod VENDITA merce: " & TextBox1.Text & "  Q.tà " & Quantita & "  Data " & DateTimePicker1.Value & "','" & UTENTE & "')"
            Dim Comando2 As New OleDbCommand(Stringa, objConnection)
            Dim dr2 As OleDbDataAdapter = Comando2.ExecuteScalar()
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            Dim EsisteMessaggio As Boolean = Err.Number
            If EsisteMessaggio = True Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + (Chr(13) & Chr(10)) + "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End If
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + (Chr(13) & Chr(10)) + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Stores the WinInet result in Connessione and its flags in StatoInternet for movimento to
    ''' test.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim Description As Integer
        '*** Controllo collegamento Internet
        Dim StatoConnessione = InternetGetConnectedState(Description, 0)
        Connessione = StatoConnessione
        StatoInternet = Description
    End Sub
    ''' <summary>
    ''' Pushes the quantity difference to the remote MySQL table named TAB followed by IDRete,
    ''' matching rows by barcode and NomeLocale.
    ''' </summary>
    Private Sub sincronizza()
        Dim QuantitaTOTALE As Integer
        QuantitaTOTALE = QtaTFpre - Int(TextBox21.Text)
        If QuantitaTOTALE = 0 Then
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        '*** Cerco ID Articolo
        Dim Comando As OleDbCommand
        Dim Comando1 As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim Dr1 As OleDbDataReader
        Dim Stringa As String
        Dim CODBARIDCLI As String
        Dim ARTICOLOIDCLI As Integer
        Dim CampoARTICOLOIDCLI As String
        Stringa = "SELECT IDMerce FROM StatCli WHERE ID=" & TextBox19.Text
        Comando1 = New OleDbCommand(Stringa, objConnection)
        Dr1 = Comando1.ExecuteReader()
        Dr1.Read()
        ARTICOLOIDCLI = CInt(Dr1(0))
        Dr1.Close()
        ' Campo1 of Merce is sent as the description when a new remote row is created.
        Stringa = "SELECT CODBAR,Campo1 FROM Merce WHERE ID=" & ARTICOLOIDCLI  '*** CODBAR e Descrizione Articolo
        Comando = New OleDbCommand(Stringa, objConnection)
        Dr = Comando.ExecuteReader()
        Dr.Read()
        CODBARIDCLI = Dr(0).ToString
        CampoARTICOLOIDCLI = Dr(1).ToString
        Dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ''' *** Apre connessione a MySql *** '''
        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()
        Dim Comando2 As MySqlCommand
        Dim Comando3 As MySqlCommand
        Dim Dr2 As MySqlDataReader
        Dim Dr3 As MySqlDataAdapter
        Dim Dr4 As MySqlDataAdapter
        Dim ESISTECODBARCLIENTE As Integer
        Dim MODIFICAQTAIN As Integer
        Dim CONTROLLOMODIFICA As Integer
        ' Backticks in IDRete are doubled so the composed name stays one quoted MySQL identifier;
        ' the values go through parameters.
        Dim TabellaRete As String = "`TAB" & IDRete.Replace("`", "``") & "`"
        Stringa = "SELECT count(*) FROM " & TabellaRete & " WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
        Comando2 = New MySqlCommand(Stringa, objConnection3)
        Comando2.Parameters.AddWithValue("@CodBar", CODBARIDCLI)
        Comando2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dr2 = Comando2.ExecuteReader()
        Dr2.Read()
        ESISTECODBARCLIENTE = CType(Dr2(0), Integer)
        Dr2.Close()
        If ESISTECODBARCLIENTE > 0 Then
            Stringa = "SELECT Qt FROM " & TabellaRete & " WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
            Dim Comando5 As New MySqlCommand(Stringa, objConnection3)
            Comando5.Parameters.AddWithValue("@CodBar", CODBARIDCLI)
            Comando5.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dim Dr5 As MySqlDataReader = Comando5.ExecuteReader()
            Dr5.Read()
            CONTROLLOMODIFICA = CType(Dr5(0), Integer)
            Dr5.Close()
            ' The remote quantity is read and written back with the difference added, e.g. Qt 10
            ' with old 5 and new 2 becomes 13.
            MODIFICAQTAIN = CONTROLLOMODIFICA + QuantitaTOTALE

            Stringa = "UPDATE " & TabellaRete & " SET `Qt`=@Qt, Data=@Data WHERE `CodBar`=@CodBar AND `NomeLocale`=@NomeLocale"
            Dim Comando4 As New MySqlCommand(Stringa, objConnection3)
            ' Qt is sent as text with a trailing space. Data is sent as year-month-day without
            ' zero padding, so month 3 and day 5 give the year followed by -3-5.
            Comando4.Parameters.AddWithValue("@Qt", MODIFICAQTAIN & " ")
            Comando4.Parameters.AddWithValue("@Data", Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString)
            Comando4.Parameters.AddWithValue("@CodBar", CODBARIDCLI)
            Comando4.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Dr3 = Comando4.ExecuteScalar()
        Else
            ' ID is passed as NULL so the server assigns it, and the new row starts with the
            ' difference itself as its quantity.
            Stringa = "INSERT INTO " & TabellaRete & " (`ID`, `Qt`, `CodBar`, `Desc`, `NomeLocale`, `Data`) VALUES "
            Stringa = Stringa & "(NULL,@Qt,@CodBar,@Desc,@NomeLocale,@Data);"
            Dim Comando5 As New MySqlCommand(Stringa, objConnection3)
            Comando5.Parameters.AddWithValue("@Qt", CStr(QuantitaTOTALE))
            Comando5.Parameters.AddWithValue("@CodBar", CODBARIDCLI)
            Comando5.Parameters.AddWithValue("@Desc", CampoARTICOLOIDCLI)
            Comando5.Parameters.AddWithValue("@NomeLocale", NomeLocale)
            Comando5.Parameters.AddWithValue("@Data", Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString)
            Dim Dr5 As MySqlDataAdapter = Comando5.ExecuteScalar()
        End If
        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
    End Sub
    ''' <summary>
    ''' Rebalances the customer's loyalty points in TessereFidelity. It subtracts the points of the
    ''' sale as it was, then adds the points of the edited sale; customers without a card row are
    ''' skipped.
    ''' </summary>
    Private Sub modTesseraFidelity()
        Dim NomeTable As String
        NomeTable = "TessereFidelity"
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As OleDbCommand
        Dim Comando1 As OleDbCommand
        Dim Comando4 As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim Dr1 As OleDbDataReader
        Dim Dr4 As OleDbDataReader
        Dim Stringa As String
        Dim IDCliente As Integer
        Dim Quantita As Integer
        Dim Trovato As Integer
        Stringa = "SELECT IDCliente FROM StatCli WHERE ID=" & TextBox19.Text
        Comando1 = New OleDbCommand(Stringa, objConnection)
        Dr = Comando1.ExecuteReader()
        Dr.Read()
        IDCliente = CInt(Dr(0))
        Dr.Close()

        Stringa = "SELECT count(*) FROM " & NomeTable & " WHERE IDCliente='" & IDCliente & "'"
        Comando = New OleDbCommand(Stringa, objConnection)
        Dr1 = Comando.ExecuteReader()
        Dr1.Read()
        Trovato = CInt(Dr1(0))
        Dr1.Close()
        If Trovato > 0 Then
            '******************** Cerco se il cliente ha aderito Tessera Fidelity ***********************************************
            Dim PuntiA1 As Integer 'euro speso
            Dim PuntiA2 As Integer 'quantità
            Dim PuntiA3 As Integer 'assoluti
            Dim PuntiA10 As Integer 'promozionali
            '******************* estraggo i punti dalla TessereFidelity prima delle modifiche ************************************
            ' ***** cancellare i punti *****
            PuntiA1 = CostoTFpre * QtaTFpre / 10
            PuntiA2 = QtaTFpre
            PuntiA3 = CostoTFpre * QtaTFpre
            PuntiA10 = CostoTFpre * QtaTFpre / 50 ' ogni 50 Euro assegno 1 punto fidelity
            Dim Comando2 As OleDbCommand
            Dim Dr2 As OleDbDataAdapter
            Stringa = "UPDATE " & NomeTable & " SET PuntiA1=PuntiA1-" & PuntiA1 & ",PuntiA2=PuntiA2-" & PuntiA2 & ",PuntiA3=PuntiA3-" & PuntiA3 & ",PuntiA10=PuntiA10-" & PuntiA10 & ""
            Stringa = Stringa & " WHERE IDCliente='" & IDCliente & "'"
            Comando2 = New OleDbCommand(Stringa, objConnection)
            Dr2 = Comando2.ExecuteScalar()
            ' ***** poi riscrivere i punti qui sotto **********
            PuntiA1 = Int(TextBox20.Text) * Int(TextBox21.Text) / 10
            PuntiA2 = Int(TextBox21.Text)
            PuntiA3 = Int(TextBox20.Text) * Int(TextBox21.Text)
            PuntiA10 = Int(TextBox20.Text) * Int(TextBox21.Text) / 50 ' ogni 50 Euro assegno 1 punto fidelity
            Stringa = "UPDATE " & NomeTable & " SET PuntiA1=PuntiA1+" & PuntiA1 & ",PuntiA2=PuntiA2+" & PuntiA2 & ",PuntiA3=PuntiA3+" & PuntiA3 & ",PuntiA10=PuntiA10+" & PuntiA10 & ""
            Stringa = Stringa & " WHERE IDCliente='" & IDCliente & "'"
            Dim Comando3 As OleDbCommand
            Dim Dr3 As OleDbDataAdapter
            Comando3 = New OleDbCommand(Stringa, objConnection)
            Dr3 = Comando3.ExecuteScalar()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Writes the edited price, quantity, CH flag and payment method back to StatCli, then logs the
    ''' change in Operazioni.
    ''' </summary>
    Private Sub modificaStat()
        ' *** Aggiorno la tabella STATCLI
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As OleDbCommand
        Dim Dr2 As OleDbDataAdapter
        Dim PrezzoUnitario As Double = 0
        Dim Quantità As Integer = 0
        Dim reso As String = "S"
        Dim Comando2 As OleDbCommand
        Dim Dr3 As OleDbDataAdapter
        Dim MODPAG As String
        ' Price text that does not convert falls back to zero, and quantity text that does not
        ' convert becomes 0.
        Try
            PrezzoUnitario = CDbl(TextBox20.Text)
        Catch ex As Exception
            PrezzoUnitario = CDbl("0,00")
        End Try
        Try
            Quantità = CInt(TextBox21.Text)
        Catch ex As Exception
            Quantità = 0
        End Try
        ' Checked gives 'S' and unchecked gives 'N'; an 'N' row no longer appears in
        ' non-administrator searches in cerca.
        If CheckBox3.Checked Then reso = "S" Else reso = "N"
        ' Cash is the default. RadioButton5 is tested last, so it wins if both it and RadioButton4
        ' are checked.
        MODPAG = "Contanti"
        If RadioButton4.Checked = True Then MODPAG = "Assegni"
        If RadioButton5.Checked = True Then MODPAG = "Carta"
        ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls must stay
        ' in this order.
        Dim Stringa = "UPDATE StatCli SET Prezzo=?,Qta=?,CH=?, PAG=? WHERE ID=" & TextBox19.Text
        Comando = New OleDbCommand(Stringa, objConnection)
        Comando.Parameters.AddWithValue("@Prezzo", PrezzoUnitario)
        Comando.Parameters.AddWithValue("@Qta", Quantità)
        Comando.Parameters.AddWithValue("@CH", reso)
        Comando.Parameters.AddWithValue("@PAG", MODPAG)
        Dr2 = Comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim UTENTE As String = Principale.TextBox6.Text
        UTENTE = UTENTE.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        ' The log text combines grid column 2 of the current row, the grand total in TextBox1, the
        ' new quantity, the unit price and the payment method.
        Stringa = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificata operazione Vendita Cli: " & DataGridView1(2, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & TextBox1.Text.Replace("'", "''") & " IN Q.tà " & Quantità & " P.zzo Un" & PrezzoUnitario & " Mod Pag " & MODPAG & "','" & UTENTE & "')"
        Comando2 = New OleDbCommand(Stringa, objConnection)
        Dr3 = Comando2.ExecuteScalar()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Resets the editor after saving: empties the ID, price and quantity boxes, and restores the
    ''' CH 'S' and cash defaults.
    ''' </summary>
    Private Sub cancMOD()
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        CheckBox3.Checked = True
        RadioButton3.Checked = True
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' A left click loads the current row into the editor and enables Save; saving disables the
    ''' button again.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = MouseButtons.Left And DataGridView1.Rows.Count > 0 Then
            caricaPERmodifica()
            Button14.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the sale whose ID is in grid column 0, keeping its stored price and quantity in
    ''' CostoTFpre and QtaTFpre as the baseline for every save step.
    ''' </summary>
    Private Sub caricaPERmodifica()
        TextBox19.Text = CStr(DataGridView1(0, DataGridView1.CurrentRow.Index).Value)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As OleDbCommand
        Dim Dr As OleDbDataReader
        Dim Stringa = "SELECT * FROM StatCli WHERE ID=" & TextBox19.Text
        Comando = New OleDbCommand(Stringa, objConnection)
        Dr = Comando.ExecuteReader()
        Dr.Read()
        TextBox21.Text = Dr(7)
        TextBox20.Text = Dr(4)
        CostoTFpre = Dr(4)
        QtaTFpre = Dr(7)
        If Dr(8).ToString = "S" Then CheckBox3.Checked = True Else CheckBox3.Checked = False
        Dim pagamento As String = Dr(9).ToString
        ' A payment value other than the three known strings leaves the radio buttons as they
        ' were.
        Select Case pagamento
            Case "Contanti" : RadioButton3.Checked = True
            Case "Assegni" : RadioButton4.Checked = True
            Case "Carta" : RadioButton5.Checked = True
        End Select
        Dr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub



    ''' <summary>
    ''' Modulo ROL attivo (ModuloROL = 1) quando Table19 ha la riga ROL di questa installazione.
    ''' </summary>
    Private Sub ControllaROL()
        ' Under On Error Resume Next any failing step is skipped; if a query fails, conta22 stays
        ' 0 and the module is off.
        Dim frammento2 As String
        Dim sql As Object
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The Sblocco value of DatiSoftware row ID 0, followed by the literal suffix MMS, must
        ' equal Note2 of a ROL row whose CampoA2 is 'B'.
        sql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Dim cmdROLB As New OleDbCommand(CStr(sql), objConnection)
        Dim readerROLB As OleDbDataReader = cmdROLB.ExecuteReader()
        readerROLB.Read()
        frammento2 = CStr(readerROLB.Item(0))
        readerROLB.Close()
        sql = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
        Dim cmdROL As New OleDbCommand(CStr(sql), objConnection)
        cmdROL.Parameters.AddWithValue("?", frammento2 & "MMS")
        Dim readerROL As OleDbDataReader = cmdROL.ExecuteReader()
        readerROL.Read()
        Dim conta22 As Integer = CInt(readerROL.Item(0))
        readerROL.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Exactly one match turns the module on; zero or several matches leave it off.
        If conta22 = 1 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If
    End Sub
End Class
