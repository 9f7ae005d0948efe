' Records a stock load (CARICO) of one item into a MySQL database and shows that item's stock in
' the chosen warehouse. When Button1 is clicked, merce writes the item row, then movimento looks
' up the item and warehouse IDs, inserts the movement and a row in the Operazioni log, and
' calcolagiacenza sums the movements up to the picked date. The queries shown share objConnection;
' movimento and calcolagiacenza open it when it is closed and close it when they finish. The
' warehouse and supplier combo boxes are mapped to database IDs through parallel arrays, and
' provabottone re-checks whether Button1 may be used whenever the quantity, a code or the
' warehouse changes.
Imports MySql.Data.MySqlClient


Partial Public Class zCaricoMerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared MySQL connection built from the server, database and credential boxes of Principale;
    ''' merce passes it on, and movimento and calcolagiacenza reopen it on demand.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Flag word filled by ConnessioneInternet from InternetGetConnectedState; movimento tests its
    ''' three lowest bits.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    Dim IDRete As String
    ''' <summary>
    ''' Warehouse IDs kept parallel to the ComboBox1 entries; calcolagiacenza indexes it with
    ''' ComboBox1.SelectedIndex, so a missing selection (-1) raises an error that goes to its
    ''' handler.
    ''' </summary>
    Dim MAGAZZINO() As Integer
    ''' <summary>
    ''' When this equals 1, movimento checks the Internet connection and synchronises after the
    ''' local insert.
    ''' </summary>
    Dim ModuloROL As Integer
    Dim objConnection2 As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb" & ";Persist Security Info=False")
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Full barcode length that provabottone accepts; a 12-character code is accepted as well.
    ''' </summary>
    Dim LUNGHEZZA As Integer = 13
    Dim chiudi As Integer = 0
    ''' <summary>
    ''' Supplier IDs kept parallel to the ComboBox2 entries, looked up by the position of the
    ''' displayed name.
    ''' </summary>
    Dim FornitoriID() As Integer
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean

#Region "MOVIMENTO"
    ''' <summary>
    ''' Writes the goods shown into Merce, with the supplier whose name the box shows, and queues their label.
    ''' </summary>
    Private Sub merce()
        On Error GoTo Err_gestione
        ' IndexOf returns -1 when the shown name is not a list entry, and -1 is then passed on in
        ' place of a supplier ID.
        Dim fornitore As Integer = ComboBox2.Items.IndexOf(ComboBox2.Text)
        ScriviMerce(objConnection, Me, If(fornitore < 0, -1, FornitoriID(fornitore)))
        ' The label is queued only after the item row has been written, on the same connection.
        AccodaEtichetta(objConnection, Me)
Err_gestione:
        ' Without an error, control falls through to this label with Err.Number at 0, so
        ' SegnalaErrore runs only after a failure.
        If Err.Number <> 0 Then SegnalaErrore(Me.Name)
    End Sub

    Private Sub movimento()
        On Error GoTo Err_gestione
        Dim raddoppiati As Boolean = False
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        TextBox13.Text = TextBox13.Text.Replace(",", ".")

        'Codbar
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        'Codint
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        'Descrizi
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        'Qtamin
        TextBox4.Text = TextBox4.Text.Replace("'", "''")
        'Qtamax
        TextBox5.Text = TextBox5.Text.Replace("'", "''")
        'CodFor
        TextBox6.Text = TextBox6.Text.Replace("'", "''")
        'prezzo acq
        TextBox7.Text = TextBox7.Text.Replace("'", "''")
        'prezzo v
        TextBox8.Text = TextBox8.Text.Replace("'", "''")
        'iva 
        TextBox9.Text = TextBox9.Text.Replace("'", "''")
        'spese
        TextBox10.Text = TextBox10.Text.Replace("'", "''")
        'sconto
        TextBox11.Text = TextBox11.Text.Replace("'", "''")
        'riciclaggio
        TextBox12.Text = TextBox12.Text.Replace("'", "''")
        'qta
        TextBox13.Text = TextBox13.Text.Replace("'", "''")
        'Note
        ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
        ' From here the boxes hold doubled apostrophes, so the error handler must undo them if
        ' anything below fails.
        raddoppiati = True

        'DIM MERCE MERCEAGGIORNA INCASODISINCRONIZZZAZIONE

        Dim objQuery11 As MySqlCommand
        Dim objAdapter As MySqlDataAdapter
        Dim objReader As MySqlDataReader
        Dim objReader2 As MySqlDataReader
        Dim IDMERCE1 As Integer
        Dim IDMAGAZZINO As Integer
        Dim Oggi As Date
        Dim objQuery As MySqlCommand
        Dim objQuery10 As MySqlCommand
        Dim objAdapter1 As MySqlDataAdapter
        Dim sql As String

        sql = "SELECT ID FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
        objQuery11 = New MySqlCommand(sql, objConnection)
        ' The parameters undo the doubling, so the lookup sees the text exactly as typed; a match
        ' on either a non-empty barcode or a non-empty internal code qualifies.
        objQuery11.Parameters.AddWithValue("@codbar", TextBox1.Text.Replace("''", "'"))
        objQuery11.Parameters.AddWithValue("@codint", TextBox2.Text.Replace("''", "'"))
        objReader = objQuery11.ExecuteReader()
        ' leggi riga
        objReader.Read()
        ' If no Merce row matches, Read finds no row and reading Item(0) raises an error, so
        ' control jumps to the handler without inserting a movement.
        IDMERCE1 = objReader.Item(0)
        objReader.Close()
        sql = "SELECT ID FROM Magazzino WHERE Nome=@nome"
        objQuery11 = New MySqlCommand(sql, objConnection)
        ' The warehouse is found by its displayed name, which is why typing in ComboBox1 is
        ' blocked.
        objQuery11.Parameters.AddWithValue("@nome", ComboBox1.Text.Replace("''", "'"))
        objReader2 = objQuery11.ExecuteReader()
        ' leggi riga
        objReader2.Read()
        IDMAGAZZINO = objReader2.Item(0)
        objReader2.Close()
        'giorno e ora del cambiamento scorta
        Oggi = Date.Today.Date
        ' The movement is dated by the picker; the line above only sets a value that is replaced
        ' here.
        Oggi = DateTimePicker1.Value.Date
        ' Both warehouse columns receive the same ID, and calcolagiacenza counts a CARICO against
        ' the warehouse in Magazzino2.
        sql = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & IDMERCE1 & "','" & Principale.DataMySql(Oggi, "D") & "','CARICO',@quantita,'" & IDMAGAZZINO & "','" & IDMAGAZZINO & "')"
        objQuery = New MySqlCommand(sql, objConnection)
        objQuery.Parameters.AddWithValue("@quantita", TextBox13.Text.Replace("''", "'").Replace(",", "."))
        objAdapter = CType(objQuery.ExecuteScalar, MySqlDataAdapter)
        'AL RESET 
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The boxes are restored right after the insert so that the sync step and the display see
        ' the original text.
        ripristinaApici()
        raddoppiati = False
        TextBox13.Text = TextBox13.Text.Replace(".", ",")

        If ModuloROL = 1 Then
            Call ConnessioneInternet()
            ' The three lowest wininet flags are modem, LAN and proxy, so any one of them counts
            ' as being online; without a connection the form is closed, and the code below still
            ' writes the Operazioni log.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                If IDRete <> "" Then
                    sincronizza()
                End If
            Else
                MsgBox("Nessuna connessione Internet!" & vbCr & "La merce sarà caricata solamente in locale.", vbCritical)
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim utente As String
        utente = Principale.TextBox6.Text

        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox13.Text = TextBox13.Text.Replace("'", "''")

        ' Ora holds the date followed by an unpadded time, so 9 hours, 5 minutes and 3 seconds is
        ' written as 9:5:3.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now().Date, "D") & "','" & Principale.DataMySql(Now().Date, "D") & " " & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',@testo,@utente)"
        objQuery10 = New MySqlCommand(sql, objConnection)
        ' The quantity is logged with a dot decimal, e.g. a displayed 2,5 is recorded as 2.5.
        objQuery10.Parameters.AddWithValue("@testo", "Movimento CARICO merce: " & TextBox1.Text.Replace("''", "'") & "  Q.tà " & TextBox13.Text.Replace("''", "'").Replace(",", ".") & "  Data " & DateTimePicker1.Value & " Magazzino: " & ComboBox1.Text)
        objQuery10.Parameters.AddWithValue("@utente", utente)
        objAdapter1 = CType(objQuery10.ExecuteScalar, MySqlDataAdapter)
        'AL RESET 
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox13.Text = TextBox13.Text.Replace("''", "'")


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


Err_gestione:
        ' Reached by falling through after a success (Err.Number 0), or by the jump from On Error
        ' after a failure.
        If Err.Number = 0 Then

        Else
            ' The boxes are restored only while the doubled state is in force, which avoids a
            ' second pass on text that is already restored.
            If raddoppiati Then ripristinaApici()
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader2 IsNot Nothing AndAlso Not objReader2.IsClosed Then objReader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCr & vbLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            ' Each failure appends one line with the day, month, year, hour and minute, the error
            ' number, Err.Erl, the form name and the description.
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now().Hour & ":" & Now().Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Undoes the apostrophe doubling in every field movimento doubles, e.g. O''Brien becomes
    ''' O'Brien again.
    ''' </summary>
    Private Sub ripristinaApici()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        TextBox4.Text = TextBox4.Text.Replace("''", "'")
        TextBox5.Text = TextBox5.Text.Replace("''", "'")
        TextBox6.Text = TextBox6.Text.Replace("''", "'")
        TextBox7.Text = TextBox7.Text.Replace("''", "'")
        TextBox8.Text = TextBox8.Text.Replace("''", "'")
        TextBox9.Text = TextBox9.Text.Replace("''", "'")
        TextBox10.Text = TextBox10.Text.Replace("''", "'")
        TextBox11.Text = TextBox11.Text.Replace("''", "'")
        TextBox12.Text = TextBox12.Text.Replace("''", "'")
        TextBox13.Text = TextBox13.Text.Replace("''", "'")
        ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
    End Sub

#Region "connessione internet"
    Private Sub ConnessioneInternet()
        Dim m As Integer
        ' The state flags come back through the ByRef argument and are kept in StatoInternet for
        ' movimento to test.
        Connessione = InternetGetConnectedState(m, 0)
        StatoInternet = m
    End Sub
#End Region

#Region "eventi bottone abilita sì e no"

    '++++++++++++++++++++++++++abilitazione e disabilitazione bottone sì e bottone no carico merce dopo la magination text change pratica++++++++++++++
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        provabottone()
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        provabottone()

    End Sub

#End Region

#Region "bottone stampa codice a barre"

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The button caption chooses the barcode form: EAN-13 or UPC.
        If Button3.Text = "Stampa EAN-13" Then

            zCodBarCreator.MdiParent = Principale
            ' The barcode form is shown as an MDI child of Principale before it receives the code
            ' from TextBox1.
            zCodBarCreator.Show()
            zCodBarCreator.TextBox1.Text = TextBox1.Text

        End If

        If Button3.Text = "Stampa UPC" Then

            zCodBarCreatorUPC.MdiParent = Principale
            zCodBarCreatorUPC.Show()
            zCodBarCreatorUPC.TextBox1.Text = TextBox1.Text

        End If

    End Sub

#End Region

#Region "disabilita scelta con tastiera"
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallowing every key keeps typed text out, so the name that movimento looks up and the
        ' index that calcolagiacenza uses come from list entries.
        e.Handled = True
    End Sub

#End Region

#Region "calcolo giacenza per le operazioni successive"

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The enable check runs first, then the stock for the newly chosen warehouse is
        ' recomputed.
        provabottone()
        calcolagiacenza()
    End Sub

    Private Sub calcolagiacenza()
        On Error GoTo Err_gestione


        ' The box is cleared first, so it stays empty when neither code is filled in or when an
        ' error stops the calculation.
        TextBox14.Text = ""

        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then


            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim i As Integer
            Dim sql As String
            Dim objQuery As MySqlCommand
            Dim objReader As MySqlDataReader
            Dim objQuery3 As MySqlCommand
            Dim objQuery4, objQuery7, objQuery8 As MySqlCommand
            Dim objReader2, objReader5, objReader6 As MySqlDataReader
            Dim objQuery9 As MySqlCommand
            Dim objReader8 As MySqlDataReader
            Dim objQuery10 As MySqlCommand
            Dim objReader9 As MySqlDataReader
            Dim objReader7 As MySqlDataReader
            Dim IDMERCE As Object
            Dim DaA As String
            Dim Oggi As Object = Date.Today
            DaA = Oggi.Month & "/" & Oggi.Day & "/" & Oggi.Year

            DaA = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
            ' Only this assignment is used in the queries below; the two before it are replaced.
            ' Movements dated on or before this day are counted.
            DaA = Principale.DataMySql(DateTimePicker1.Value.Date, "D")

            sql = "SELECT count(*) FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
            objQuery = New MySqlCommand(sql, objConnection)
            objQuery.Parameters.AddWithValue("@codbar", TextBox1.Text)
            objQuery.Parameters.AddWithValue("@codint", TextBox2.Text)
            objReader = objQuery.ExecuteReader()
            ' leggi riga
            objReader.Read()
            ' controlla se ci sono record
            i = objReader(0)
            objReader.Close()

            ' An unknown code shows a stock of 0 and skips straight to closing the connection.
            If i < 1 Then

                TextBox14.Text = "0"
                GoTo fine
            Else
            End If


            ' Quantity entry is enabled only once the item exists.
            TextBox13.Enabled = True

            sql = "SELECT ID FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
            objQuery4 = New MySqlCommand(sql, objConnection)
            objQuery4.Parameters.AddWithValue("@codbar", TextBox1.Text)
            objQuery4.Parameters.AddWithValue("@codint", TextBox2.Text)
            objReader2 = objQuery4.ExecuteReader()
            ' leggi riga
            objReader2.Read()

            IDMERCE = objReader2.Item(0)
            objReader2.Close()

            ' Rows are counted before summing because SUM over zero rows gives NULL, which cannot
            ' be stored in a Double; with no rows, Car stays 0.
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery7 = New MySqlCommand(sql, objConnection)
            objReader5 = objQuery7.ExecuteReader()
            ' leggi riga
            objReader5.Read()

            i = objReader5(0)
            objReader5.Close()
            Dim Car As Double = 0
            If i > 0 Then

                sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery9 = New MySqlCommand(sql, objConnection)
                objReader8 = objQuery9.ExecuteReader()
                ' leggi riga
                objReader8.Read()

                Car = objReader8(0)
                objReader8.Close()
            End If


            ' Unloads are matched on Magazzino2, the same column a CARICO uses, and are subtracted
            ' below.
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery4 = New MySqlCommand(sql, objConnection)
            objReader2 = objQuery4.ExecuteReader()
            ' leggi riga
            objReader2.Read()

            i = objReader2(0)
            objReader2.Close()
            Dim Sca As Double = 0
            If i > 0 Then

                sql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery9 = New MySqlCommand(sql, objConnection)
                objReader8 = objQuery9.ExecuteReader()
                ' leggi riga
                objReader8.Read()

                Sca = objReader8(0)
                objReader8.Close()
            End If

            'questosta qui sotto sarebbe lo scarico derivato dallo spostamento e in pratica deve solo essere sottratto 
            'per magazzino1

            'questosta qui sotto sarebbe il carico derivato dallo spostamenti e in pratica deve solo essere aggiunto 
            'per magazzino2
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
            ' Transfers that leave this warehouse (Magazzino1) are subtracted; the rows are read
            ' one by one, exactly as many as were counted.
            objQuery8 = New MySqlCommand(sql, objConnection)
            objReader6 = objQuery8.ExecuteReader()
            ' leggi riga
            objReader6.Read()

            i = objReader6(0)
            objReader6.Close()
            Dim quantitatrasportdurante As Double = 0
            If i > 0 Then

                sql = "SELECT Quantita FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery10 = New MySqlCommand(sql, objConnection)
                objReader9 = objQuery10.ExecuteReader()

                ' The loop reads exactly i rows, the number returned by the count query just
                ' above.
                For c = 0 To i - 1
                    objReader9.Read()
                    Dim victor As Object = objReader9(0)
                    quantitatrasportdurante = quantitatrasportdurante + objReader9(0)
                Next
                objReader9.Close()
            End If

            ' Transfers that arrive in this warehouse (Magazzino2) are added; a transfer with the
            ' same warehouse on both sides is counted both ways and cancels out.
            sql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
            objQuery3 = New MySqlCommand(sql, objConnection)
            objReader7 = objQuery3.ExecuteReader()
            ' leggi riga
            objReader7.Read()

            i = objReader7(0)
            objReader7.Close()
            Dim quantitatrasportaMAGAZZINO2 As Double = 0
            If i > 0 Then

                sql = "SELECT Quantita FROM Movimenti WHERE Merce=" & IDMERCE & " and DAta<='" & DaA & "' and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                objQuery10 = New MySqlCommand(sql, objConnection)
                objReader9 = objQuery10.ExecuteReader()

                For c = 0 To i - 1
                    objReader9.Read()
                    Dim pippo As Object = objReader9(0)
                    quantitatrasportaMAGAZZINO2 = quantitatrasportaMAGAZZINO2 + objReader9(0)
                Next
                objReader9.Close()
            End If

            ' For example, loads 10 plus incoming transfers 3, minus unloads 4 and outgoing
            ' transfers 2, gives a stock of 7.
            Dim giacenzasenzasposrtamenti As Double = Car + quantitatrasportaMAGAZZINO2 - (Sca + quantitatrasportdurante)

            TextBox14.Text = giacenzasenzasposrtamenti

' The unknown-code path jumps here, so the connection is closed on both paths.
fine:
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Else
        End If


Err_gestione:
        If Err.Number = 0 Then
        Else
            ' Errors are shown to the user and appended to Error.log next to the executable.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCr & vbLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now().Hour & ":" & Now().Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
#End Region

    Private Sub TextBox13_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Any change in quantity, including the reset to "0" after a load, re-checks whether
        ' Button1 is enabled.
        provabottone()

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempicombomagazzini()
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Blocking typed keys keeps the supplier name one of the list entries, so merce can find
        ' its ID in FornitoriID.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Code 46 is the dot: the user is told to use a comma for decimals, matching the "0,00"
        ' defaults that canc2 writes.
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Attenziopne!" & vbCr & "Per le cifre decimali utilizzare la virgola.", MsgBoxStyle.Information)
        End If

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'if " e.KeyChar " is not numeric disable the KeyPress event
            'Asc(8) is "BackSpace" key
            'Asc(44) is Coma KEY ","
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Asc(e.KeyChar) = 46 Then
            MsgBox("Attenziopne!" & vbCr & "Per le cifre decimali utilizzare la virgola.", MsgBoxStyle.Information)
        End If

        ' This uses the same key filter as TextBox4: only digits, backspace (8) and comma (44)
        ' pass.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            'if " e.KeyChar " is not numeric disable the KeyPress event
            'Asc(8) is "BackSpace" key
            'Asc(44) is Coma KEY ","
            e.Handled = True
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Both branches ask the same confirmation and clear the form; RadioButton3 chooses
        ' geberaCODBAR, otherwise geberaCODBAR2 is used.
        If RadioButton3.Checked Then
            Select Case MsgBox("Generando un Codice a Barre i dati visualizzati saranno cancellati." & Chr(13) & _
                          "Procedere?", vbYesNo)
                Case vbYes
                    canc()
                    geberaCODBAR()
            End Select
        Else
            Select Case MsgBox("Generando un Codice a Barre i dati visualizzati saranno cancellati." & Chr(13) & _
                "Procedere?", vbYesNo)
                Case vbYes
                    canc()
                    geberaCODBAR2()
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Abilita il carico (Button1) con una quantità positiva, un magazzino scelto e un codice a
    ''' barre completo o un codice interno. A differenza dello scarico la giacenza non limita.
    ''' </summary>
    Private Sub provabottone()
        Dim R1 As Object = TextBox13.Text
        ' An empty quantity counts as 0, so the button stays off; for example "3" passes, while
        ' "0" or an empty box does not.
        If TextBox13.Text = "" Then R1 = "0"
        ' A warehouse must be chosen and enabled, and the item needs a barcode of 13 (LUNGHEZZA)
        ' or 12 characters or any internal code.
        If Int(R1) > 0 And ComboBox1.Enabled = True And ComboBox1.Text <> "" And
           (TextBox1.Text.Length = LUNGHEZZA Or TextBox1.Text.Length = 12 Or TextBox2.Text <> "") Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the item shown and its CARICO movement, then shows its new stock.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The order matters: merce writes the item row that movimento then looks up by code, and
        ' the stock is recomputed only after the new movement exists.
        Call merce()
        Call movimento()
        Call calcolagiacenza()
        ' Resetting the quantity fires TextBox13_TextChanged_1, which disables Button1 until a new
        ' quantity is entered.
        TextBox13.Text = "0"
        MsgBox("La merce è stata caricata.")
        Call provabottone()
    End Sub

    ''' <summary>
    ''' An internal code typed in enables the load as a barcode does.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        provabottone()
    End Sub

    Private Sub attivasecondostep()
        ' The picker date sets the date of the movement and the cutoff for the stock calculation.
        DateTimePicker1.Enabled = True
    End Sub

    Private Sub disattivasecondostep()
        DateTimePicker1.Enabled = False
    End Sub

    ''' <summary>
    ''' Come canc, ma lascia i codici digitati (TextBox1, TextBox2): svuota solo i dati del prodotto.
    ''' </summary>
    Private Sub canc2()
        TextBox3.Text = ""
        ' The numeric fields are reset to "0,00" with a comma, the decimal mark the key filters
        ' accept.
        TextBox4.Text = "0,00"
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = "0,00"
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox26.Text = ""
        ComboBox2.Text = ""
        ComboBox4.Text = ""
    End Sub
End Class
