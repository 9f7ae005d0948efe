' Reconciles the stock of the web shop's MySQL product table with the local warehouse in an OleDb
' database, booking the difference for each product as a local movement. SincronizzaVendite walks
' the filtered product rows and compares each online quantity with the local one in TABLE20. When
' online is lower it calls movimento to book a sale; when online is higher and the user agrees, it
' calls movimentocarico to book a load. Both write a Movimenti row and an Operazioni log entry on
' the shared objConnection, which every step opens and closes itself, and when ModuloROL is 1 and
' the connection checks pass they push the online quantity to the network table through
' sincronizza. When controlloDUE_ZERO is 1, the CALCOLASTATICO methods also store the online
' quantity in TABLE20's CampoN1.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.xml
Imports System.Web.HttpUtility
Imports System.IO
Imports System.Xml.Serialization
Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 to let movimento and movimentocarico push quantities to the network after booking
    ''' locally; any other value keeps movements local and skips the connection check.
    ''' </summary>
    Private ModuloROL As Integer
    ''' <summary>
    ''' Connection flags from the last ConnessioneInternet call; only the low three bits are tested.
    ''' </summary>
    Private StatoInternet As Integer
    ''' <summary>
    ''' When 1, each booked movement is followed by copying the online quantity into TABLE20's
    ''' CampoN1 for that item and warehouse.
    ''' </summary>
    Private controlloDUE_ZERO As Integer
    ' The shops' network and this shop's name in it, as Principale loads them (CaricoMerce reads them the same way).
    Private IDRete As String = Principale.TextBoxROL.Text
    Private NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' Win32 wininet function: it returns whether a connection exists and writes its flags into
    ''' Description; the reserved argument is passed as 0.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean


    Private Sub SincronizzaVendite()
        Dim arts_online As Integer
        Dim MysqlConn As MySqlConnection
        ' " WHERE 1" is always true in MySQL, so each optional filter can just append " AND ..."
        ' without tracking whether it is the first.
        Dim filtro_sql As String = " WHERE 1"
        If CheckBox3.Checked = True Then
            ' CInt throws on a non-numeric combo text before any connection is opened.
            filtro_sql = filtro_sql & " AND product_category_id=" & CInt(ComboBoxCatFiltroID.Text) & " "
        End If
        If CheckBox4.Checked = True Then
            filtro_sql = filtro_sql & " AND product_manufacturer_id=" & CInt(ComboBoxForFiltroID.Text) & " "
        End If
        If CheckBox5.Checked = True Then
            filtro_sql = filtro_sql & " AND product_description LIKE '%" & MySqlHelper.EscapeString(TextBoxDescFiltro.Text) & "%' "
        End If
        ' Unless CheckBox6 is ticked, products with quantity 0 or -1 are left out of both the
        ' count and the read, so they never reach the loop.
        If CheckBox6.Checked = False Then
            filtro_sql = filtro_sql & " AND product_quantity<>0"
        End If
        If CheckBox6.Checked = False Then
            filtro_sql = filtro_sql & " AND product_quantity<>-1"
        End If

        Dim Totale As Integer = 0
        ProgressBar3.Value = 0

        Dim Conteggio As Integer

        ' Connection settings come straight from the form's text boxes; the 5-second timeout
        ' bounds the wait in Open.
        MysqlConn = New MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        If MysqlConn.State = ConnectionState.Closed Then
            MysqlConn.Open()
        End If

        Dim sql_low As Object
        Dim SQLIKA As MySqlCommand
        Dim SQLREADER As MySqlDataReader = Nothing
        Try
        ' The table name is the prefix typed in TextBoxIkaShopTab followed by hikashop_product.
        ' The count uses the same filter as the read below, so it can size both the progress bar
        ' and the loop.
        sql_low = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_product" & filtro_sql

        SQLIKA = New MySqlCommand(sql_low, MysqlConn)
        SQLREADER = SQLIKA.ExecuteReader()
        SQLREADER.Read()
        arts_online = SQLREADER(0)
        SQLREADER.Close()

        If arts_online > 0 Then
            ProgressBar3.Maximum = arts_online
            Dim sku As String = ""

            Dim QtaOnline As Double = 0
            Dim idIKA As Integer = 0
            Dim NomeOnline As String = ""
            Dim DEVENDERE As Double = 0
            Dim QtaDaVendere As Double = 0

            sql_low = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product" & filtro_sql
            SQLIKA = New MySqlCommand(sql_low, MysqlConn)
            SQLREADER = SQLIKA.ExecuteReader()

            ' The loop runs exactly arts_online times and calls Read once per pass. Columns are
            ' taken by position: 5 as the item code, 4 as the quantity and 2 as the name.
            For Conteggio = 0 To arts_online - 1
                SQLREADER.Read()
                ProgressBar3.Value += 1

                sku = SQLREADER(5)
                QtaOnline = SQLREADER(4)
                NomeOnline = SQLREADER(2)
                ' Rows with quantity -1 are skipped; they can only arrive here when CheckBox6 is
                ' ticked.
                If QtaOnline = -1 Then
                Else
                    ' objConnection is shared with movimento and the other helpers, each of which
                    ' opens it if closed and closes it when done, so it is reopened here on every
                    ' pass.
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    ' Counting first keeps dr1.Read from running on an empty result, so items with
                    ' no TABLE20 row in this warehouse are left untouched.
                    sql_low = "SELECT Count(*) FROM TABLE20 WHERE CampoA1='" & sku.ToString.Replace("'", "''") & "' AND CampoN2=" & CInt(TextBoxIDmagazzino.Text) & ""
                    Dim comando = New OleDbCommand(sql_low, objConnection)
                    Dim dr As OleDbDataReader = comando.ExecuteReader
                    dr.Read()
                    idIKA = dr(0)
                    dr.Close()
                    If idIKA > 0 Then
                        sql_low = "SELECT * FROM TABLE20 WHERE CampoA1='" & sku.ToString.Replace("'", "''") & "' AND CampoN2=" & CInt(TextBoxIDmagazzino.Text) & ""
                        Dim comando1 = New OleDbCommand(sql_low, objConnection)
                        Dim dr1 As OleDbDataReader = comando1.ExecuteReader
                        dr1.Read()
                        ' Column 25 of the first matching TABLE20 row is taken as the local
                        ' quantity.
                        QtaDaVendere = dr1(25)
                        dr1.Close()
                        ' DEVENDERE is the absolute gap: local 10 and online 7 give 3, and local 5
                        ' and online 8 also give 3. The branch below decides the direction.
                        If QtaDaVendere > QtaOnline Then
                            DEVENDERE = QtaDaVendere - QtaOnline
                        ElseIf QtaDaVendere < QtaOnline Then
                            DEVENDERE = QtaOnline - QtaDaVendere
                        Else
                            DEVENDERE = 0
                        End If

                        ' Online lower than local means units went out online. With local 10 and
                        ' online 7, a 3-unit SCARICO is booked so local matches online.
                        If QtaOnline < QtaDaVendere Then
                            Totale += DEVENDERE

                            movimento(sku, DEVENDERE, NomeOnline, QtaOnline)
                            If controlloDUE_ZERO = 1 Then
                                CALCOLASTATICOonline(sku, QtaOnline)
                            End If

                        ElseIf QtaOnline > QtaDaVendere Then
                            ' Online higher than local needs the user's consent, and answering No
                            ' leaves both sides as they are. With local 5 and online 8, Yes books
                            ' a 3-unit CARICO.
                            If MsgBox("La Qtà Online è superiore alla Qtà in Locale di " & DEVENDERE & "pz." & vbCrLf & "Aumentare la Qtà Locale?", MsgBoxStyle.YesNo) = vbYes Then
                                movimentocarico(sku, DEVENDERE, NomeOnline, QtaOnline)
                                If controlloDUE_ZERO = 1 Then
                                    CALCOLASTATICOcarico(sku, QtaOnline)
                                End If
                            End If

                        End If
                    End If

                    ' Closed here so the next pass starts from a closed connection, whichever
                    ' branch was taken.
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                End If

            Next
            SQLREADER.Close()
        End If
        Finally
            ' Runs both on normal exit and on exceptions from the loop, including those thrown by
            ' the helpers, so the MySQL reader and connection are released.
            If SQLREADER IsNot Nothing AndAlso Not SQLREADER.IsClosed Then SQLREADER.Close()
            If MysqlConn.State = ConnectionState.Open Then MysqlConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Books a CARICO of QtaDaVendere units for the item with barcode CodBarTemp, optionally
    ''' updates the network, then logs the operation. Any runtime error jumps to FINE and skips the
    ''' remaining steps; FINE shows a message and appends a line to Error.log in the application
    ''' folder.
    ''' </summary>
    Private Sub movimentocarico(ByVal CodBarTemp, ByVal QtaDaVendere, ByVal NomeOnline, ByVal QtaOnline)
        On Error GoTo FINE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim dataoggi As New DateTime
        Dim taccio As String
        Dim sql_low As String
        ' The item must exist in Merce with this barcode; otherwise dr(0) fails and control goes
        ' to FINE with nothing inserted.
        taccio = "SELECT ID FROM Merce WHERE CODBAR='" & CodBarTemp.ToString.Replace("'", "''") & "'"
        Dim comando = New OleDbCommand(taccio, objConnection)

        Dim dr As OleDbDataReader = comando.ExecuteReader
        dr.Read()
        Dim iddellamerce As Integer = dr(0)
        dr.Close()

        ' Implicit conversion of the text box, so non-numeric text also lands at FINE.
        Dim idmag As Integer = TextBoxIDmagazzino.Text

        dataoggi = DateTime.Today.Date
        dataoggi = DateTime.Today.Date
        ' The date is written as day/month/year without padding, so the 7th of March gives 7/3/
        ' followed by the year. Both warehouse columns take the same id, so the movement stays
        ' inside one warehouse.
        sql_low = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & iddellamerce & "','" & dataoggi.Day & "/" & dataoggi.Month & "/" & dataoggi.Year & "','CARICO','" & QtaDaVendere & "','" & idmag & "','" & idmag & "')"
        Dim comando1 = New OleDbCommand(sql_low, objConnection)
        Dim ris1 As OleDbDataAdapter = comando1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Runs after the local insert, so a missing connection only skips the network update and
        ' the local movement stays booked.
        If ModuloROL = 1 Then
            ConnessioneInternet()
            ' The online sync needs all of the following: ModuloROL is 1, the main form's check
            ' box text is "1", the API reports a connection, and the state flags hold a modem,
            ' LAN or proxy flag. Any other flag combination counts as offline.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True And (StatoInternet And &H7) <> 0 Then


                ' An empty network id means this shop has no network table, so nothing is sent.
                If IDRete <> "" Then
                    sincronizzacarico(CodBarTemp, QtaDaVendere, NomeOnline, QtaOnline)
                End If

            Else
                MsgBox("Nessuna connessione Internet!" & Chr(13) & "La merce sarà caricata solamente in locale.", MsgBoxStyle.Critical)
            End If
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utenteNome As String
        utenteNome = Principale.TextBox6.Text
        utenteNome = utenteNome.Replace("'", "''")
        Dim dati1 As String

        ' The time is hour:minute without padding, so 9:05 is stored as 9:5. The user name comes
        ' from the main form with its quotes doubled.
        dati1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Movimento CARICO merce: " & CodBarTemp.ToString.Replace("'", "''") & "  Q.tà " & QtaDaVendere & "  Data " & DateTime.Today.Date & " Magazzino: ecommerce','" & utenteNome & "')"

        Dim comando2 = New OleDbCommand(dati1, objConnection)
        Dim ris2 As OleDbDataAdapter = comando2.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached both by falling through after success, where Err.Number is 0 and nothing happens, and by
' any error jump.
FINE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FileToLog As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(FileToLog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else

        End If

    End Sub
    ''' <summary>
    ''' Stores the online quantity as CampoN1 of the item's TABLE20 row in the selected warehouse,
    ''' after a load.
    ''' </summary>
    Private Sub CALCOLASTATICOcarico(ByVal CodBarTemp, ByVal QtaOnline)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Matches rows by the same code and warehouse as the lookup in SincronizzaVendite, so the
        ' row read there is the one updated.
        Dim sql_low As String = "UPDATE Table20 SET CampoN1='" & QtaOnline & "' WHERE CampoA1='" & CodBarTemp.ToString.Replace("'", "''") & "' AND CampoN2=" & CInt(TextBoxIDmagazzino.Text) & ""
        Dim comando1 = New OleDbCommand(sql_low, objConnection)
        Dim ris1 As OleDbDataAdapter = comando1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' There is no On Error in this method, so a failing command raises an exception to the
        ' caller instead of reaching this check.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FileToLog As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(FileToLog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same TABLE20 update as CALCOLASTATICOcarico, used after an online sale.
    ''' </summary>
    Private Sub CALCOLASTATICOonline(ByVal CodBarTemp, ByVal QtaOnline)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql_low As String = "UPDATE Table20 SET CampoN1='" & QtaOnline & "' WHERE CampoA1='" & CodBarTemp.ToString.Replace("'", "''") & "' AND CampoN2=" & CInt(TextBoxIDmagazzino.Text) & ""
        Dim comando1 = New OleDbCommand(sql_low, objConnection)
        Dim ris1 As OleDbDataAdapter = comando1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FileToLog As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(FileToLog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Counterpart of movimentocarico for a sale: it books a SCARICO, sends the quantity through
    ''' sincronizza and logs a "VENDITA Online" entry. The same error jump to FINE applies.
    ''' </summary>
    Private Sub movimento(ByVal CodBarTemp, ByVal QtaDaVendere, ByVal NomeOnline, ByVal QtaOnline)
        On Error GoTo FINE
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim dataoggi As New DateTime
        Dim taccio As String
        Dim sql_low As String
        taccio = "SELECT ID FROM Merce WHERE CODBAR='" & CodBarTemp.ToString.Replace("'", "''") & "'"
        Dim comando = New OleDbCommand(taccio, objConnection)

        Dim dr As OleDbDataReader = comando.ExecuteReader
        dr.Read()
        Dim iddellamerce As Integer = dr(0)
        dr.Close()


        dataoggi = DateTime.Today.Date
        dataoggi = DateTime.Today.Date
        ' dataoggi goes in through its default string form, which follows the machine's regional
        ' settings, unlike the explicit day/month/year in movimentocarico. The warehouse id is
        ' inserted as text with its quotes doubled.
        sql_low = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & iddellamerce & "','" & dataoggi & "','SCARICO','" & QtaDaVendere & "','" & TextBoxIDmagazzino.Text.Replace("'", "''") & "','" & TextBoxIDmagazzino.Text.Replace("'", "''") & "')"
        Dim comando1 = New OleDbCommand(sql_low, objConnection)
        Dim ris1 As OleDbDataAdapter = comando1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ModuloROL = 1 Then
            ConnessioneInternet()
            ' Same connection test as in movimentocarico.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True And (StatoInternet And &H7) <> 0 Then


                If IDRete <> "" Then
                    sincronizza(CodBarTemp, QtaDaVendere, NomeOnline, QtaOnline)
                End If

            Else
                MsgBox("Nessuna connessione Internet!" & Chr(13) & "La merce sarà caricata solamente in locale.", MsgBoxStyle.Critical)
            End If
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utenteNome As String
        utenteNome = Principale.TextBox6.Text
        utenteNome = utenteNome.Replace("'", "''")
        Dim dati1 As String

        ' The log text reuses dataoggi, so its date format matches the Movimenti row.
        dati1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Movimento VENDITA Online merce: " & CodBarTemp.ToString.Replace("'", "''") & "  Q.tà " & QtaDaVendere & "  Data " & dataoggi & " Magazzino: eccomerce','" & utenteNome & "')"

        Dim comando2 = New OleDbCommand(dati1, objConnection)
        Dim ris2 As OleDbDataAdapter = comando2.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
FINE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FileToLog As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(FileToLog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else

        End If
    End Sub
    ''' <summary>
    ''' Refreshes Connessione and StatoInternet together; movimento and movimentocarico call it
    ''' right before reading both.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim Desc As Integer
        Connessione = InternetGetConnectedState(Desc, 0)
        StatoInternet = Desc
    End Sub


    ''' <summary>
    ''' An online sale booked here reaches the shops' network (Rete On Line): this shop's row of the
    ''' item in the network's table TAB + IDRete (barcode and shop, as CaricoMerce and ScaricoMerce
    ''' keep it) takes the quantity the shop now has, the one left online; the row is made when missing.
    ''' </summary>
    Private Sub sincronizza(ByVal CodBar As String, ByVal Quantita As Object, ByVal NomeOnline As String, ByVal QtaOnline As Object)
        ' ConnessioneRete supplies the network connection, which is opened here and closed after
        ' the single write.
        Dim Rete As MySqlConnection = ConnessioneRete()
        Rete.Open()
        ' Backticks in the network id are doubled so the id stays inside the quoted table name; id
        ' 12 gives `TAB12`.
        Dim Tabella As String = "`TAB" & IDRete.Replace("`", "``") & "`"
        Dim cmd As New MySqlCommand("SELECT count(*) FROM " & Tabella & " WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale", Rete)
        cmd.Parameters.AddWithValue("@codbar", CodBar)
        cmd.Parameters.AddWithValue("@nomelocale", NomeLocale)
        ' The count picks UPDATE or INSERT. The same command object is reused, so @codbar and
        ' @nomelocale stay bound for the second statement.
        If CInt(cmd.ExecuteScalar()) > 0 Then
            cmd.CommandText = "UPDATE " & Tabella & " SET `Qt`=@qt,`Data`=CURDATE() WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
        Else
            cmd.CommandText = "INSERT INTO " & Tabella & " (`Qt`,`CodBar`,`Descr`,`NomeLocale`,`Data`) VALUES (@qt,@codbar,@descr,@nomelocale,CURDATE())"
        End If
        ' @qt and @descr are added after the statement is chosen. The stored quantity is
        ' QtaOnline, not the booked difference.
        cmd.Parameters.AddWithValue("@qt", QtaOnline)
        cmd.Parameters.AddWithValue("@descr", NomeOnline)
        cmd.ExecuteNonQuery()
        Rete.Close()
    End Sub

    ''' <summary>
    ''' A load booked here because the shop holds more online than in the 'ecommerce' warehouse: the
    ''' network's row takes the online quantity as well.
    ''' </summary>
    Private Sub sincronizzacarico(ByVal CodBar As String, ByVal Quantita As Object, ByVal NomeOnline As String, ByVal QtaOnline As Object)
        ' Delegates with the same arguments, so loads and sales write the network row the same
        ' way.
        sincronizza(CodBar, Quantita, NomeOnline, QtaOnline)
    End Sub
End Class
