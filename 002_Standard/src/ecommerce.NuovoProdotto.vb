' Keeps a local OleDb stock database and an online shop database in MySQL in step, working from
' the values typed or selected on this form. On the local side, goods are moved between warehouses
' with a Movimenti row plus a text entry in Operazioni. A new product is built from the selected
' row of the online grid and written as linked Merce, Materiale, Movimenti and Table20 rows, with
' an internal code made by RicavaCodInt. On the online side, Button4 writes the edited fields to
' the hikashop product, price and category tables, and Button3 syncs sales, stamps the sync time
' and reloads the grid. The local methods share the form-level objConnection, which each one opens
' when closed and closes when done; RicavaIDdamerce expects it to be already open.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.IO
Imports System.IO.Compression
Imports System.Object

Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records a move of the quantity in NumericUpDown2 from the warehouse id in TextBoxIDmagazzino
    ''' to the one in ComboBoxIDMag, then writes a readable log line with the current user. Both
    ''' inserts share objConnection, which is closed and reopened between them.
    ''' </summary>
    Private Sub SpostaLaMerce2()

        ' Any runtime error jumps to the here label below, skipping the remaining inserts; on a
        ' normal run the label is reached with Err.Number at 0 and nothing is reported.
        On Error GoTo Here

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim CodMerce As String = ""
        Dim Dat As Date
        Dim Tipologia As String

        ' The barcode in TextBox2 is turned into the Merce key in two lookups, and that key fills
        ' the Merce column.
        CodMerce = RicavaIDmerce(RicavaIDtab20(TextBox2.Text))
        Dat = Today.Date
        Tipologia = "SPOSTAMENTO"

        'Riempimento dati
        Dim comm As OleDbCommand
        Dim sqlstr As String
        Dim da As OleDbDataAdapter
        ' The date is written as day/month/year text with no zero padding, for example 5/3 rather
        ' than 05/03. The quantity is concatenated into the SQL, while the goods key and both
        ' warehouse ids go through parameters.
        sqlstr = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita," & _
        "Magazzino1,Magazzino2) VALUES(?" & _
        ",'" & Dat.Day & "/" & Dat.Month & "/" & Dat.Year & "','" & Tipologia & "','" & _
                                                          (NumericUpDown2.Value * 1) & "',?,?)"

        comm = New OleDbCommand(sqlstr, objConnection)
        ' OleDb binds ? placeholders by position, so these three calls must stay in the order
        ' Merce, Magazzino1, Magazzino2 as they appear in the SQL.
        comm.Parameters.AddWithValue("?", CodMerce)
        comm.Parameters.AddWithValue("?", TextBoxIDmagazzino.Text)
        comm.Parameters.AddWithValue("?", ComboBoxIDMag.Text)
        da = comm.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        'Operazioni elementari inserimento
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'L'operazione effettuata
        Dim Utente As String
        Utente = Principale.TextBox6.Text

        ' Single quotes are doubled because the user name is pasted straight into the SQL literal
        ' below; the barcode and target warehouse name get the same treatment.
        Utente = Utente.Replace("'", "''")

        ' The time is stored as hour:minute without padding, so 9:05 becomes 9:5. The source
        ' warehouse is written as the fixed word ecommerce, not as the id used in the Movimenti
        ' row.
        sqlstr = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & _
            CStr(Now().Date) & "','" & _
            Now.Hour & ":" & Now.Minute & "','" & _
            "Movimento " & _
            "SPOSTAMENTO" & "" & _
            " merce: " & TextBox2.Text.Replace("'", "''") & _
            "  Q.tà " & NumericUpDown2.Value & _
            "  Data " & CStr(Dat) & _
            " Magazzino: " & "ecommerce" & "  a Magazzino: " & ComboBoxNomeMag.Text.Replace("'", "''") & "','" & Utente & "')"

        Dim comm5 As OleDbCommand
        Dim da5 As OleDbDataAdapter

        comm5 = New OleDbCommand(sqlstr, objConnection)
        da5 = comm5.ExecuteScalar()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

here:
        ' Reports the error number and the form name to the user, and appends the same details
        ' with date, time and description to Error.log in the application's startup folder.
        If Err.Number <> 0 Then
            'se si è verificato un errore
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'se un messaggio è troppo lungo per la msgbox..
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else
        End If


    End Sub

    ''' <summary>
    ''' Only pushes changes online when the connection indicator is not red and a product code is
    ''' present in TextBox6.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If TextBox6.Text = "" Then
            MsgBox("Nessun prodotto selezionato!", MsgBoxStyle.Exclamation)
        Else
            ModificaDatiOnline()
        End If

    End Sub

    ''' <summary>
    ''' Updates the online product whose product_code equals TextBox6, then its price and its
    ''' category by the numeric product_id, and finally clears the edit fields and reloads the
    ''' online grid.
    ''' </summary>
    Private Sub ModificaDatiOnline()

        Dim strConn As String
        ' The connection string comes from the four settings text boxes, and a 5-second connect
        ' timeout keeps an unreachable host from blocking the form for long.
        strConn = "Data Source=" & TextBoxDBHost.Text & _
            ";Database=" & TextBoxDBName.Text & _
            ";User=" & TextBoxDBUser.Text & _
            ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;"

        ' The Using block disposes the MySQL connection when it ends, including after the grid
        ' reload, which still runs while the connection is open.
        Using objConnectionMysql As MySqlConnection = New MySqlConnection(strConn)

        If objConnectionMysql.State = ConnectionState.Closed Then
            objConnectionMysql.Open()
        End If

        Dim sql As String

        Dim comm, comm2, comm3, comm4 As MySqlCommand
        Dim da, da3, da4 As MySqlDataAdapter

        Dim reader As MySqlDataReader


        'AGGIORNO IL PRODOTTO
        sql = "UPDATE " & TabellaShop("hikashop_product") & _
            " SET "
        sql = sql & "product_alias=@nome" & _
                    ",product_page_title=@nome" & _
                    ","
        sql = sql & "product_name=@nome" & _
                    ",product_description=@descrizione" & ",product_meta_description=@descrizione" & _
                    ","

        sql = sql & "product_sort_price=@prezzo" & _
                    ",product_weight=@peso" & _
                    ",product_weight_unit=@unita" & _
                    ",product_tax_id=@tassa"
        sql = sql & " WHERE product_code=@codice"

        ' Name, page title and alias all get the same text, as do description and meta
        ' description. Price and weight have any comma turned into a dot, so a value such as 12,50
        ' is sent as 12.50.
        comm = New MySqlCommand(sql, objConnectionMysql)
        comm.Parameters.AddWithValue("@nome", TextBox4.Text)
        comm.Parameters.AddWithValue("@descrizione", TextBox5.Text)
        comm.Parameters.AddWithValue("@prezzo", Scorpora(NumericUpDown5.Value, ComboBox4.Text).ToString.Replace(",", "."))
        comm.Parameters.AddWithValue("@peso", NumericUpDown4.Value.ToString.Replace(",", "."))
        comm.Parameters.AddWithValue("@unita", ComboBox3.Text)
        ' The tax id is looked up by a label built from the VAT combo, so a value of 22 is
        ' searched as IVA 22%.
        comm.Parameters.AddWithValue("@tassa", RicavaIDtax("IVA " & ComboBox4.Text & "%", objConnectionMysql))
        comm.Parameters.AddWithValue("@codice", TextBox6.Text)
        da = comm.ExecuteScalar()

        'RICAVO IL PRODOTTO in HIKASHOP In Base al product_code
        sql = "SELECT product_id FROM " & TabellaShop("hikashop_product") & " WHERE product_code=@codice"
        comm2 = New MySqlCommand(sql, objConnectionMysql)
        comm2.Parameters.AddWithValue("@codice", TextBox6.Text)
        reader = comm2.ExecuteReader

        Dim ProductIDonline As Integer

        ' Only the first returned row is read; its product_id keys the price and category updates
        ' below.
        reader.Read()
        ProductIDonline = reader(0)
        ' The reader must be closed before comm3 runs, because a MySQL connection accepts no new
        ' command while a data reader on it is still open.
        reader.Close()

        'UPDATE PREZZO DEL PRODOTTO HIKASHOP
        sql = "UPDATE " & TabellaShop("hikashop_price") & _
            " SET price_value=@prezzo WHERE price_product_id=@id"

        comm3 = New MySqlCommand(sql, objConnectionMysql)
        ' The price table gets the same comma-to-dot converted value already written to
        ' product_sort_price.
        comm3.Parameters.AddWithValue("@prezzo", Scorpora(NumericUpDown5.Value, ComboBox4.Text).ToString.Replace(",", "."))
        comm3.Parameters.AddWithValue("@id", ProductIDonline)
        da3 = comm3.ExecuteScalar()

        'UPDATE CATEGORIA DEL PRODOTTO HIKASHOP (la tabella relativa si chiama "hikashop_product_category" )
        sql = "UPDATE " & TabellaShop("hikashop_product_category") & _
            " SET category_id=@categoria" & _
            " WHERE product_id=@id"

        ' Only the existing link row for this product_id is changed, so the product is moved to
        ' the category id in ComboBoxCategoriaID2.
        comm4 = New MySqlCommand(sql, objConnectionMysql)
        comm4.Parameters.AddWithValue("@categoria", ComboBoxCategoriaID2.Text)
        comm4.Parameters.AddWithValue("@id", ProductIDonline)
        da4 = comm4.ExecuteScalar()

        'cancello il campo della qtà attuale del Prodotto
        Label16.Text = "Q.tà : "

        MsgBox("Modifiche salvate.", MsgBoxStyle.Information)
        ' Fields are cleared before CaricaMagazzinoOnLine reloads the grid.
        ResetCampiModifica()

        'ricarico il datagridview
        CaricaMagazzinoOnLine()

        End Using

    End Sub


    ''' <summary>
    ''' Empties the product edit fields and resets the combo selections and numeric values after a
    ''' save.
    ''' </summary>
    Private Sub ResetCampiModifica()

        TextBox6.Text = ""
        TextBox4.Text = ""
        ComboBoxCategoriaNome2.SelectedIndex = ComboBoxCategoriaNome2.SelectionStart

        TextBox5.Text = ""
        ComboBox3.SelectedIndex = ComboBox3.SelectionStart
        ComboBox4.SelectedIndex = ComboBox4.SelectionStart
        NumericUpDown5.Value = 0


        NumericUpDown4.Value = 0

        ' Setting SelectedIndex to a value outside the item range raises an exception, which
        ' happens when the image list is empty; it is swallowed so the picture is still cleared.
        Try
            ComboBoxNomeImmagine.SelectedIndex = ComboBoxNomeImmagine.SelectionStart
        Catch ex As Exception

        End Try
        PictureBox1.Image = Nothing

    End Sub

    ''' <summary>
    ''' Runs the online sync in a fixed order: sales first, then the sync time label, then the grid
    ''' reload, so the grid shows data after the sync.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        Principale.Audio("Click")

        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        SincronizzaVendite()

        TimeSincro()

        CaricaMagazzinoOnLine()

    End Sub


    ''' <summary>
    ''' Writes the current moment into Label34 as year/month/day hour:minute:second, adding a
    ''' leading zero by hand to any part below 10.
    ''' </summary>
    Private Sub TimeSincro()

        Dim Mese As String = ""
        Dim Giorno As String = ""
        Dim Ora As String = ""
        Dim Minuti As String = ""
        Dim Secondi As String = ""

        ' Assigning 0 to a String stores the text 0, so month 3 displays as 03 while month 11
        ' stays 11.
        If Today.Month < 10 Then
            Mese = 0
        End If
        If Today.Day < 10 Then
            Giorno = 0
        End If
        If Now.Hour < 10 Then
            Ora = 0
        End If
        If Now.Minute < 10 Then
            Minuti = 0
        End If

        If Now.Second < 10 Then
            Secondi = 0
        End If
        Label34.Text = Today.Year & "/" & Mese & Today.Month & "/" & Giorno & Today.Day & " " & Ora & Now.Hour & ":" & Minuti & Now.Minute & ":" & Secondi & Now.Second

    End Sub

    ''' <summary>
    ''' Builds an internal code as the barcode followed by a number in brackets, based on the
    ''' highest Merce ID. It returns Nothing when an error is raised, and ControlloNuovoProdotto
    ''' checks for that.
    ''' </summary>
    Function RicavaCodInt()

        On Error GoTo Here

        Dim messaggio As String = ""
        Dim sql As String

        Dim comm As OleDbCommand
        Dim comm2 As OleDbCommand
        Dim test As String
        Dim reader As OleDbDataReader
        Dim reader2 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'vedo se ci sono altri vuoti
        sql = "SELECT Count(*) FROM Merce WHERE CodInt='' and CODBAR<>'" & TextBox2.Text.Replace("'", "''") & "'"
        comm = New OleDbCommand(sql, objConnection)
        reader = comm.ExecuteReader
        reader.Read()
        Dim conta As Integer = reader(0)
        reader.Close()

        'trovo il massimo valore di ID in tabella
        Dim MaxIDmerce2
        ' On an empty table max(ID) returns DBNull, and the loop then uses (1) as the number.
        sql = "SELECT max(ID) FROM Merce WHERE 1"
        comm2 = New OleDbCommand(sql, objConnection)
        reader2 = comm2.ExecuteReader
        reader2.Read()
        MaxIDmerce2 = reader2(0)
        reader2.Close()

        Dim risp As Object
        ' With an empty barcode the prefix becomes CODINT, so codes look like CODINT(8).
        test = TextBox2.Text.Replace("'", "''")
        If test = "" Then
            test = "CODINT"
        End If

        ' With barcode ABC and a highest ID of 41, the first candidate is ABC(42); if that code
        ' already exists, ABC(43) is tried next, and so on.
        For contatore As Integer = 0 To 10
            If MaxIDmerce2.Equals(DBNull.Value) Then
                'se il database è vuoto
                messaggio = test & "(1)"
            Else
                messaggio = test & "(" & MaxIDmerce2 + 1 & ")"
            End If

            Dim comm3 As OleDbCommand
            sql = "SELECT count(CODINT) FROM Merce WHERE CODINT='" & messaggio & "'"
            comm3 = New OleDbCommand(sql, objConnection)

            Dim reader3 As OleDbDataReader
            reader3 = comm3.ExecuteReader
            reader3.Read()

            risp = (reader3(0))
            reader3.Close()

            ' Only a count of exactly 1 counts as taken; any other count ends the search and
            ' returns the current candidate.
            If risp = 1 Then
                'se il codice è già presente lo incrementiamo e ci riproviamo
                MaxIDmerce2 = MaxIDmerce2 + 1
                ' Resetting the counter after each clash lets the loop keep going past its 11
                ' nominal passes until a free code is found.
                contatore = 0
            Else
                'se è libero esce dal ciclo e restituisce il valore
                Exit For
            End If

        Next

        If Principale.TextBoxAutoCodEstInt.Text = "SI" Then
        End If
        Return messaggio

here:
        ' Same error report as in SpostaLaMerce2. Because the function falls off its end here, it
        ' returns Nothing.
        If Err.Number <> 0 Then
            'se si è verificato un errore
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                    vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'se un messaggio è troppo lungo per la msgbox..

            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


        Else
        End If

    End Function

    ''' <summary>
    ''' Returns the highest Merce ID for the barcode in TextBox2. Called right after a Merce insert,
    ''' this is the id of the row just created; with no match it returns DBNull.
    ''' </summary>
    Function RicavaIDdamerce()
        Dim sql As String

        Dim comm As OleDbCommand

        Dim reader As OleDbDataReader
        Dim IDmerce

        sql = "SELECT max(ID) FROM Merce WHERE CODBAR='" & TextBox2.Text.Replace("'", "''") & "'"
        comm = New OleDbCommand(sql, objConnection)
        reader = comm.ExecuteReader
        reader.Read()
        IDmerce = (reader(0))
        reader.Close()

        Return IDmerce

    End Function

    ''' <summary>
    ''' Returns False and writes nothing if the barcode already exists, and Nothing when no internal
    ''' code can be made. Otherwise it creates the Merce, Materiale, CARICO movement and Table20 rows
    ''' and returns True.
    ''' </summary>
    Function ControlloNuovoProdotto()

        ' Holds the result. It stays False for a duplicate barcode and becomes True only after all
        ' four inserts have run.
        Dim ControlloNew As Boolean = False

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ControlloBarcode As Integer
        Dim sql2 As String
        Dim comm2 As OleDbCommand
        Dim reader2 As OleDbDataReader

        'Controllo barcode prodotto
        sql2 = "SELECT Count(*) FROm Merce WHERE CODBAR='" & TextBox2.Text.Replace("'", "''") & "'"
        comm2 = New OleDbCommand(sql2, objConnection)
        reader2 = comm2.ExecuteReader
        reader2.Read()
        ControlloBarcode = reader2(0)
        reader2.Close()

        ' A count above zero means the barcode already exists locally, so nothing is inserted.
        If ControlloBarcode > 0 Then
            'il prodotto è già presente
            ControlloNew = False
        Else

            'passaggio 1 lo creo nel database
            'INSERIMENTO NELLA MERCE

            Dim quantita As Double = DataGridViewOnline.Item(6, _
                        DataGridViewOnline.CurrentRow.Index).Value
            ' Name, price and quantity come from columns 3, 4 and 6 of the current row in the
            ' online grid, so a row must be selected.
            Dim PrezzoVendita As String = DataGridViewOnline.Item(4, _
                       DataGridViewOnline.CurrentRow.Index).Value
            Dim NomeProdotto As String = DataGridViewOnline.Item(3, _
                       DataGridViewOnline.CurrentRow.Index).Value
            ' RicavaCodInt leaves objConnection open, so the Nothing path closes it before
            ' returning.
            Dim CodInt As String = RicavaCodInt()
            If CodInt Is Nothing Then
                objConnection.Close()
                Return Nothing
            End If
            Dim QtaInt As Integer
            Dim TipologiaMagazzino As Integer = 22

            ' Convert.ToInt32 rounds a Decimal to the nearest even integer on a .5 tie, so 2.5
            ' becomes 2 and 3.5 becomes 4.
            QtaInt = Convert.ToInt32(NumericUpDown2.Value)

            Dim sqlstr As String
            sqlstr = "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,"
            sqlstr = sqlstr & "Campo3,Campo4,Campo5,Campo6,"
            sqlstr = sqlstr & "Campo7,Campo8,Campo9,Campo10,"
            sqlstr = sqlstr & "Nota1,Nota2,Nota3,Nota4,"
            sqlstr = sqlstr & "FornitoreNome,FornitoreID,MarchioCE,Potere,"
            sqlstr = sqlstr & "Durata,TipoPM) VALUES "
            sqlstr = sqlstr & "('" & TextBox2.Text.Replace("'", "''") & "','" & CodInt & "','" & _
               NomeProdotto.ToString.Replace("'", "''") & "','',"
            sqlstr = sqlstr & "'','','','" & TextBox1.Text.Replace("'", "''") & "',"

            sqlstr = sqlstr & "'" & quantita & "','','','',"
            ' The single ? placeholder in this statement is Nota1, filled with the selling price
            ' from the grid.
            sqlstr = sqlstr & "?,'','','',"
            sqlstr = sqlstr & "'" & "None" & "',0,'" & "SI" & "','" & "0,00" & "',"
            sqlstr = sqlstr & "0,'" & "" & "')"

            Dim comm As OleDbCommand
            Dim da As OleDbDataAdapter

            comm = New OleDbCommand(sqlstr, objConnection)
            comm.Parameters.AddWithValue("?", PrezzoVendita)
            da = comm.ExecuteScalar()

            '-----------------------------------------------------------------------------

            Dim comm_2 As OleDbCommand
            Dim da_2 As OleDbDataAdapter
            ' Must run after the Merce insert so that the new row's ID is found; that ID links the
            ' Materiale, Movimenti and Table20 rows.
            Dim ID_CaricoLink As Integer = RicavaIDdamerce()

            ' The Merce column stores the new Merce ID, and IVAConsigliata is set to the fixed
            ' value 22.
            sqlstr = "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA," & _
                               "CodEsterno,Merce,IVAConsigliata) VALUES "

            sqlstr = sqlstr & "('" & NomeProdotto.Replace("'", "''") & "','" & CodInt & _
            "','" & quantita & "','0',"
            sqlstr = sqlstr & "'" & TextBox1.Text.Replace("'", "''") & _
                "'," & ID_CaricoLink & ",'" & _
                                                  TipologiaMagazzino & "')"

            '-------------------------------------------------------------------------------------------------
            comm_2 = New OleDbCommand(sqlstr, objConnection)
            da_2 = comm_2.ExecuteScalar()

            'SECONDA AZIONE:
            Dim comm_3 As OleDbCommand
            Dim da_3 As OleDbDataAdapter
            ' The initial CARICO movement uses the integer quantity from NumericUpDown2, with
            ' ComboBoxIDMag as both source and destination warehouse.
            sqlstr = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita," & _
                    "Magazzino1,Magazzino2) VALUES "
            sqlstr = sqlstr & "('" & ID_CaricoLink & "','" & Date.Today.Day & "/" & Date.Today.Month _
                & "/" & Date.Today.Year & "','" & "CARICO" & "','" & _
                                                                  QtaInt & "',"
            sqlstr = sqlstr & "?,?)"
            comm_3 = New OleDbCommand(sqlstr, objConnection)
            comm_3.Parameters.AddWithValue("?", ComboBoxIDMag.Text)
            comm_3.Parameters.AddWithValue("?", ComboBoxIDMag.Text)
            da_3 = comm_3.ExecuteScalar()

            Dim sql As String
            sql = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
            sql = sql & "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
            sql = sql & "CampoV1,CampoV2,"
            sql = sql & "Note1,Note2,Note3,Note4,CampoN1,CampoN2,CampoA12,CampoN3,CampoA13) VALUES ("
            ' CODICE holds the new Merce ID. The two ? placeholders are bound by position: the
            ' first to the selling price, the second to the warehouse id from ComboBoxIDMag.
            sql = sql & "'" & ID_CaricoLink & "','" & TextBox2.Text.Replace("'", "''") & "','" & _
                CodInt & "','" & NomeProdotto.Replace("'", "''") & "','','','',"
            sql = sql & "'" & TextBox1.Text.Replace("'", "''") & "','','','','',"
            sql = sql & "'" & "0" & "'," & "'" & quantita & "',"
            sql = sql & "?,'','','','"
            sql = sql & QtaInt & "',?" & _
                        "" & ",'" & "0,00" & "',0,''"
            sql = sql & ")"

            Dim comm_4 As OleDbCommand
            Dim da_4 As OleDbDataAdapter

            comm_4 = New OleDbCommand(sql, objConnection)
            comm_4.Parameters.AddWithValue("?", PrezzoVendita)
            comm_4.Parameters.AddWithValue("?", ComboBoxIDMag.Text)
            da_4 = comm_4.ExecuteScalar()


            '-------------------------------------------------------------------
            '---------------------------------------------------------------------------------

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ControlloNew = True
        End If

        ' Closes the connection on the duplicate-barcode path, where the close inside the insert
        ' branch was skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Return ControlloNew

    End Function


End Class
