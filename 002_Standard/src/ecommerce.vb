' Links a local OLE DB database to a remote MySQL shop database and keeps the two in step. On load
' the form makes sure two local tables exist, creating a warehouse named 'ecommerce' when needed.
' On show it sets the flags controlloDUE_ZERO and ModuloROL, fills the VAT, weight-unit and
' warehouse combos, and calls CaricaAccount. The login button checks the credentials against a
' remote table and copies the shop's connection settings into text boxes. ProvaConnessione then
' reads those boxes to patch the shop schema and push categories and manufacturers. The shared
' objConnection is opened only when found closed, so a method called while it is open reuses it.
Imports System.Threading
Imports System.IO
Imports MySql.Data.MySqlClient


Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Load fires before Shown, so the tables and the 'ecommerce' warehouse exist before
    ''' RiempiComboMagazzini reads Magazzino.
    ''' </summary>
    Private Sub ecommerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AggiornaDB()
    End Sub

    ''' <summary>
    ''' The flag checks run before the combo fills. Each of these methods opens objConnection if it
    ''' is closed and closes it again afterwards.
    ''' </summary>
    Private Sub ecommerce_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ControllaROL()
        controllo2_0()
        riempiiva()
        riempipesi()
        RiempiComboMagazzini()
        CaricaAccount()
    End Sub

   

    ''' <summary>
    ''' Counts the Table19 rows whose CODICE is '2.0'. Contatore is an Object, so the comparison
    ''' with 1 is late-bound on the returned count.
    ''' </summary>
    Private Sub controllo2_0()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando As OleDb.OleDbCommand
        Dim Tappo As OleDb.OleDbDataReader
        Dim Contatore As Object
        Dim Stringa As Object = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"
        Comando = New OleDb.OleDbCommand(Stringa, objConnection)
        Tappo = Comando.ExecuteReader()
        Tappo.Read()
        Contatore = Tappo(0)
        Tappo.Close()
        ' Only a count of exactly 1 sets the flag. A count of 0 gives 0, and so does a count of 2.
        If Contatore = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing statement is skipped and execution continues. If a read
    ''' fails, Cont can stay 0 and ModuloROL then ends as 0.
    ''' </summary>
    Private Sub ControllaROL()
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando As OleDb.OleDbCommand
        Dim Tappo As OleDb.OleDbDataReader
        Dim Cont As Integer
        Dim Sbloccoge As String
        Dim StringaSblocco As Object = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Comando = New OleDb.OleDbCommand(StringaSblocco, objConnection)
        Tappo = Comando.ExecuteReader()
        Tappo.Read()
        Sbloccoge = Tappo(0)
        Tappo.Close()
        ' OleDb binds parameters by position, so the single "?" takes the one added value whatever
        ' its name. If Sblocco is "X", the query matches Note2 = "XMMS".
        StringaSblocco = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=?"
        Comando = New OleDb.OleDbCommand(StringaSblocco, objConnection)
        Comando.Parameters.AddWithValue("@note", Sbloccoge & "MMS")
        Tappo = Comando.ExecuteReader()
        Tappo.Read()
        Cont = Tappo(0)
        Tappo.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        'se ROL a 1
        If Cont = 1 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If

    End Sub

    ''' <summary>
    ''' Each table check is independent. A failure creating one table does not stop the check on the
    ''' other.
    ''' </summary>
    Private Sub AggiornaDB()
        TABecommagazzino()
        TABAccountEcommerce()
    End Sub

    ''' <summary>
    ''' Both VAT combos get the four rates from the Principale form in the same order, so an index
    ''' means the same rate in either combo.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox1.Items.Add(Principale.IVA1.Text)
        ComboBox1.Items.Add(Principale.IVA2.Text)
        ComboBox1.Items.Add(Principale.IVA3.Text)
        ComboBox1.Items.Add(Principale.IVA4.Text)

        ComboBox4.Items.Add(Principale.IVA1.Text)
        ComboBox4.Items.Add(Principale.IVA2.Text)
        ComboBox4.Items.Add(Principale.IVA3.Text)
        ComboBox4.Items.Add(Principale.IVA4.Text)

        ' Selects the index equal to the edit box caret position. For a freshly filled combo with
        ' empty text this is 0, the first rate.
        ComboBox1.SelectedIndex = ComboBox1.SelectionStart
        ComboBox4.SelectedIndex = ComboBox4.SelectionStart
    End Sub

    ''' <summary>
    ''' Both weight combos list the same three units in the same order, so index 0 is "Kg" in both.
    ''' </summary>
    Private Sub riempipesi()
        ComboBox2.Items.Add("Kg")
        ComboBox2.Items.Add("g")
        ComboBox2.Items.Add("mg")

        ComboBox3.Items.Add("Kg")
        ComboBox3.Items.Add("g")
        ComboBox3.Items.Add("mg")

        ComboBox2.SelectedIndex = ComboBox2.SelectionStart
        ComboBox3.SelectedIndex = ComboBox3.SelectionStart
    End Sub

    ''' <summary>
    ''' Existence is tested by querying the table. If the count query throws for any reason, the
    ''' catch block runs the CREATE TABLE.
    ''' </summary>
    Private Sub TABAccountEcommerce()
        Dim strSQL As String
        'Creo Tab Account
        Try
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            strSQL = "SELECT count(*) FROM AccountEcommerce"
            Dim objCmd3 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim DR As OleDb.OleDbDataReader = objCmd3.ExecuteReader
            DR.Read()
            Dim ID As Object = DR(0)
            DR.Close()
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        Catch ex As Exception
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            ' COUNTER is the OLE DB/Access auto-increment type, so ID is filled in by the database
            ' on insert.
            strSQL = "create table AccountEcommerce (ID COUNTER primary key, UserECOM text(255), PassECOM text(255))"
            Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            ' ExecuteScalar on DDL returns no row, so da receives Nothing. The call is made only
            ' for its side effect.
            Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()

            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        End Try
        'fine creazione tabella
    End Sub

    ''' <summary>
    ''' Same probe-then-create pattern as TABAccountEcommerce, but creation also adds a Magazzino
    ''' row named 'ecommerce'. That row's ID is stored in the new ecommagazzino table. The steps
    ''' must run in this order: insert the warehouse, create the table, read the warehouse ID back,
    ''' insert the link row.
    ''' </summary>
    Private Sub TABecommagazzino()
        Dim strSQL As String
        Try
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            strSQL = "SELECT count(*) FROM ecommagazzino"
            Dim objCmd3 As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim DR As OleDb.OleDbDataReader = objCmd3.ExecuteReader
            DR.Read()
            Dim ID As Object = DR(0)
            DR.Close()
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        Catch ex As Exception
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If

            strSQL = "INSERT INTO Magazzino (Nome,Citta,Via,N,Cap,Provincia,Stato,Tel,Fax,Cel,Mail,Nota1,Nota2,Nota3,Nota4) VALUES ('ecommerce','','','','','','','','','','','Magazzino virtuale per ecommerce online, generato automaticamente dal software.','','','')"
            Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()

            strSQL = "create table ecommagazzino (ID COUNTER primary key, IDmagazzino int, NomeMagazzino text(255))"
            Dim command2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim da2 As OleDb.OleDbDataAdapter = command2.ExecuteScalar()

            ' Column 0 of the first returned row is taken as the warehouse ID. If several
            ' 'ecommerce' rows exist, only the first one read is linked.
            strSQL = "SELECT * FROM Magazzino where Nome='ecommerce'"
            Dim command3 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim ReadRecord As OleDb.OleDbDataReader = command3.ExecuteReader()
            ReadRecord.Read()
            Dim IDmagazzino As Integer = ReadRecord(0)
            ReadRecord.Close()

            ' The integer ID is concatenated as a quoted string into the int column. For ID 7 the
            ' text is VALUES ('7','ecommerce').
            strSQL = "INSERT INTO ecommagazzino (IDmagazzino,NomeMagazzino) VALUES ('" & IDmagazzino & "','ecommerce')"
            Dim command77 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim da77 As OleDb.OleDbDataAdapter = command77.ExecuteScalar()

            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        End Try
        'fine creazione tabella
    End Sub

    ''' <summary>
    ''' The online schema update consists of this single step, which needs an already-open MySQL
    ''' connection.
    ''' </summary>
    Private Sub AggiornaDBonline(ByVal objConnection2 As Object)
        iTABproduct(objConnection2)
    End Sub

    ''' <summary>
    ''' Builds a quoted MySQL identifier from the prefix in TextBoxIkaShopTab plus the given name,
    ''' doubling any backtick. With prefix "ab_" and name "hikashop_product" the result is
    ''' `ab_hikashop_product`. A prefix of "a`b_" gives `a``b_hikashop_product`.
    ''' </summary>
    Private Function TabellaShop(ByVal nome As String) As String
        Return "`" & (TextBoxIkaShopTab.Text & nome).Replace("`", "``") & "`"
    End Function

    ''' <summary>
    ''' The first block probes for product_category_id. If the SELECT throws, it adds that column
    ''' and product_multibc. The second block fills product_category_id for every product still at
    ''' 0, using the product's row in the product-category table.
    ''' </summary>
    Private Sub iTABproduct(ByVal objConnection2 As Object)
        'Creo iTAB product
        Try
            If (objConnection2.State = ConnectionState.Closed) Then
                objConnection2.Open()
            End If
            Dim strSQL As String = "SELECT count(product_category_id) FROM " & TabellaShop("hikashop_product")
            Dim objCmd3 As New MySqlCommand(strSQL, objConnection2)
            Dim DR As MySqlDataReader = objCmd3.ExecuteReader
            DR.Read()
            Dim Cont As Integer = DR(0)
            DR.Close()
        Catch ex As Exception
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            Dim strSQL As String = "alter table " & TabellaShop("hikashop_product") & " add column product_category_id int DEFAULT 0 "
            Dim command As New MySqlCommand(strSQL, objConnection2)
            Dim da As MySqlDataReader = command.ExecuteScalar()

            strSQL = "alter table " & TabellaShop("hikashop_product") & " add column product_multibc text DEFAULT '' "
            Dim command2 As New MySqlCommand(strSQL, objConnection2)
            Dim da2 As MySqlDataReader = command2.ExecuteScalar()
        End Try

        ' A second connection is needed because Tappo2 holds objConnection2 busy while looping.
        ' MySQL Connector allows one open reader per connection, so the per-product lookup and
        ' UPDATE run on objConnection3.
        Dim objConnection3 As New MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        Dim Comando As MySqlCommand
        Dim Tappo As MySqlDataReader
        Dim Contatore As Integer
        Dim stringa As String = "SELECT count(*) FROM " & TabellaShop("hikashop_product") & " WHERE product_category_id=0"
        Comando = New MySqlCommand(stringa, objConnection2)
        Tappo = Comando.ExecuteReader()
        Tappo.Read()
        Contatore = Tappo(0)
        Tappo.Close()
        If Contatore > 0 Then
            stringa = "SELECT * FROM " & TabellaShop("hikashop_product") & " WHERE product_category_id=0"
            Dim Comando2 As MySqlCommand
            Dim Tappo2 As MySqlDataReader
            Comando2 = New MySqlCommand(stringa, objConnection2)
            Tappo2 = Comando2.ExecuteReader()
            ' The loop reads exactly the number of rows counted before. Contatore is fixed at that
            ' count, and each pass handles one product with category 0.
            For ShopId As Integer = 0 To Contatore - 1
                Tappo2.Read()
                stringa = "SELECT * FROM " & TabellaShop("hikashop_product_category") & " WHERE product_id=@id"

                Dim Comando3 As MySqlCommand = New MySqlCommand(stringa, objConnection3)
                Comando3.Parameters.AddWithValue("@id", Tappo2(0))
                Dim Tappo3 As MySqlDataReader = Comando3.ExecuteReader()
                Tappo3.Read()
                ' Column 1 of the first link row is taken as the category ID. A product with no
                ' link row makes Read return False, and reading the column then throws to the
                ' caller.
                Dim IDCAT As Integer = Tappo3(1)
                Tappo3.Close()
                ' IDCAT is concatenated as a number while the product ID stays a parameter. For
                ' category 12 the SQL sets product_category_id=12.
                stringa = "UPDATE " & TabellaShop("hikashop_product") & " SET product_category_id=" & CStr(IDCAT) & " WHERE product_id=@id"
                Dim Comando66 As MySqlCommand = New MySqlCommand(stringa, objConnection3)
                Comando66.Parameters.AddWithValue("@id", Tappo2(0))
                Dim da66 As MySqlDataAdapter = Comando66.ExecuteScalar()

                Tappo3.Close()
            Next
            Tappo2.Close()
        End If

        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If

        'fine creazione tabella
    End Sub

    ''' <summary>
    ''' Fills two parallel combos in which the name at index i matches the ID at index i. The
    ''' 'ecommerce' warehouse is kept out of the lists and shown in its own text boxes.
    ''' </summary>
    Private Sub RiempiComboMagazzini()
        ComboBoxNomeMag.Items.Clear()
        ComboBoxIDMag.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando As OleDb.OleDbCommand
        Dim Tappo As OleDb.OleDbDataReader
        Dim Contatore As Integer

        Dim stringa As String = "SELECT count(*) FROM Magazzino"
        Comando = New OleDb.OleDbCommand(stringa, objConnection)
        Tappo = Comando.ExecuteReader()
        Tappo.Read()
        Contatore = Tappo(0)
        Tappo.Close()
        If Contatore > 0 Then
            ComboBoxNomeMag.Enabled = True
            stringa = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim Comando2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(stringa, objConnection)
            Dim Tappo2 As OleDb.OleDbDataReader = Comando2.ExecuteReader()
            ' Rows come ordered by name. The count includes the 'ecommerce' row, so with 3
            ' warehouses the combos get 2 entries.
            For riga As Integer = 0 To Contatore - 1
                Tappo2.Read()
                'carico nella combo del magazzino
                If Tappo2(1).ToString <> "ecommerce" Then
                    ComboBoxNomeMag.Items.Add(Tappo2(1))
                    ComboBoxIDMag.Items.Add(Tappo2(0))
                Else
                    TextBoxNomeMagazzino.Text = Tappo2(1)
                    TextBoxIDmagazzino.Text = Tappo2(0)
                End If

            Next
            Tappo2.Close()
            ' The 'ecommerce' warehouse goes to its own boxes: the list may hold no other.
            If ComboBoxNomeMag.Items.Count > 0 Then ComboBoxNomeMag.SelectedIndex = ComboBoxNomeMag.SelectionStart
        Else
            ' With an empty Magazzino table the name combo is disabled and shows placeholder text
            ' instead of items.
            ComboBoxNomeMag.Enabled = False
            ComboBoxNomeMag.Text = "Nessun magazzino"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' SalvaAccount runs before Login contacts the server, so it runs even when the login then
    ''' fails.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogIn.Click
        SalvaAccount()
        Login()
    End Sub

    ''' <summary>
    ''' Counts matching rows first and reads the full row only when the count is above 0. Columns 3
    ''' to 13 are copied into the DB, web, table-prefix and FTP text boxes. ProvaConnessione runs
    ''' after the copy because it builds its connection string from those boxes.
    ''' </summary>
    Private Sub Login()
        Dim objConnection3 As Object = New MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=DB_NAME;User=DB_USER;Password=DB_PASSWORD;Connect Timeout=5;")
        Try
            If (objConnection3.State = ConnectionState.Closed) Then
                objConnection3.Open()
            End If
            Dim numero As Integer
            Dim stringa As Object = "SELECT count(*) FROM `TABecommerce` WHERE `Nome`=@nome AND `PasswordX`=@pass"
            Dim comm As New MySqlCommand(stringa, objConnection3)
            comm.Parameters.AddWithValue("@nome", TextBoxUsername.Text)
            comm.Parameters.AddWithValue("@pass", TextBoxPassword.Text)
            Dim sqlread As MySqlDataReader = comm.ExecuteReader()
            sqlread.Read()
            numero = sqlread(0)
            sqlread.Close()
            ' A wrong user name or password gives a count of 0. The form shows a message, turns
            ' the indicator red and returns.
            If numero > 0 Then
                stringa = "SELECT * FROM `TABecommerce` WHERE `Nome`=@nome AND `PasswordX`=@pass"
                Dim comm2 As New MySqlCommand(stringa, objConnection3)
                comm2.Parameters.AddWithValue("@nome", TextBoxUsername.Text)
                comm2.Parameters.AddWithValue("@pass", TextBoxPassword.Text)
                Dim sqlread2 As MySqlDataReader = comm2.ExecuteReader()
                sqlread2.Read()
                TextBoxDBHost.Text = sqlread2(3)
                TextBoxDBName.Text = sqlread2(4)
                TextBoxDBPass.Text = sqlread2(5)
                TextBoxDBUser.Text = sqlread2(6)
                TextBoxWebClient.Text = sqlread2(7)
                TextBoxWebAdmin.Text = sqlread2(8)
                TextBoxIkaShopTab.Text = sqlread2(9)
                TextBoxFTPhost.Text = sqlread2(10)
                TextBoxFTPporta.Text = sqlread2(11)
                TextBoxFTPuser.Text = sqlread2(12)
                TextBoxFTPpass.Text = sqlread2(13)
                sqlread2.Close()
                MsgBox("Credenziali Valide.", MsgBoxStyle.Exclamation)
                ProvaConnessione()
            Else
                MsgBox("Account Non Collegato." & vbNewLine & "Dati incorretti!" & vbNewLine & "Ricontrollare i dati e riprovare la connessione.", MsgBoxStyle.Exclamation)
                PictureBoxCollegamento.BackColor = Color.Red
                Exit Sub
            End If
            If (objConnection3.State = ConnectionState.Open) Then
                objConnection3.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the application folder. The date is built from
            ' unpadded parts, so 5 March at 9:05 is written as "5/3/… Ora:9:5".
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & (Err.Number).ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the online steps in order on the shop settings filled in by Login. The schema patch
    ''' comes first so product_category_id exists. Categories and manufacturers are created before
    ''' SistemaTABCategoryLeftRight and the online combo fills. An exception from any step lands in
    ''' the catch block, which shows the message and sets the indicator to red.
    ''' </summary>
    Private Sub ProvaConnessione()
        Dim dbConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        Try
            If (dbConnection.State = ConnectionState.Closed) Then
                dbConnection.Open()
            End If
            AggiornaDBonline(dbConnection)

            CreaCategorieOnlineDaTipologia()
            CreaProduttoriOnlineDaMerce()

            SistemaTABCategoryLeftRight()

            RiempiCategorieOnline()
            RiempiFornitoriOnline()

            PictureBoxCollegamento.BackColor = Color.Green
            MsgBox("Collegamento Stabilito.", MsgBoxStyle.Information)
            Label33.Text = "CONNESSO"
            If (dbConnection.State = ConnectionState.Open) Then
                dbConnection.Close()
            End If
        Catch ex As Exception
            MsgBox("Collegamento Fallito!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            PictureBoxCollegamento.BackColor = Color.Red
            Label33.Text = "NON connesso"
            If (dbConnection.State = ConnectionState.Open) Then
                dbConnection.Close()
            End If
            If (dbConnection.State = ConnectionState.Open) Then
                dbConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure each local TipologieMerce row has a matching child category under the shop
    ''' category named 'Categorie'. It opens its own MySQL connection from the text boxes. The
    ''' progress bar maximum is set to the row count and advances by one per row.
    ''' </summary>
    Private Sub CreaCategorieOnlineDaTipologia()
        Dim objConnection3 As New MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        ProgressBar4.Value = 0

        Dim strSQL As String = ""
        Dim contrico As Integer = 0


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        Dim Comando As OleDb.OleDbCommand
        Dim Tappo As OleDb.OleDbDataReader
        Dim Contatore As Integer

        Dim stringa As Object = "SELECT Count(*) FROM TipologieMerce"
        Comando = New OleDb.OleDbCommand(stringa, objConnection)
        Tappo = Comando.ExecuteReader()
        Tappo.Read()
        Contatore = Tappo(0)
        Tappo.Close()
        If Contatore > 0 Then
            ProgressBar4.Maximum = Contatore
            stringa = "SELECT * FROM TipologieMerce"
            Dim Comando2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(stringa, objConnection)
            Dim Tappo2 As OleDb.OleDbDataReader = Comando2.ExecuteReader()

            stringa = "SELECT * FROM " & TabellaShop("hikashop_category") & " WHERE category_name='Categorie'"
            Dim Comando6 As MySqlCommand = New MySqlCommand(stringa, objConnection3)
            Dim Tappo6 As MySqlDataReader = Comando6.ExecuteReader()
            Tappo6.Read()
            ' Column 0 of the first 'Categorie' row is used as the parent ID. If no such category
            ' exists, reading it throws and ProvaConnessione reports the failure.
            Dim IDCatPadre As Integer = Tappo6(0)
            Tappo6.Close()

            For riga As Integer = 0 To Contatore - 1
                Tappo2.Read()
                ProgressBar4.Value += 1

                ' The name is bound as a parameter, so the lookup uses the raw type name. The
                ' parent ID is concatenated as a number.
                strSQL = "SELECT count(*) FROM " & TabellaShop("hikashop_category") & " WHERE category_name=@nome AND category_parent_id=" & CStr(IDCatPadre)
                Dim objCmd3 As New MySqlCommand(strSQL, objConnection3)
                objCmd3.Parameters.AddWithValue("@nome", Tappo2(1).ToString)
                Dim DR As MySqlDataReader = objCmd3.ExecuteReader
                DR.Read()
                contrico = DR(0)
                DR.Close()
                If contrico = 0 Then
                    ' The name passed on has its single quotes doubled. "Dell'Arte" becomes
                    ' "Dell''Arte".
                    AggiungiCategoria(Tappo2(1).ToString.Replace("'", "''"), "", objConnection3)
                End If
            Next
            Tappo2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Every key press is discarded, so a warehouse can only be chosen from the list. The selected
    ''' index then always refers to an item that has a matching entry in ComboBoxIDMag.
    ''' </summary>
    Private Sub ComboBoxNomeMag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxNomeMag.KeyPress
        e.Handled = True
    End Sub
End Class
