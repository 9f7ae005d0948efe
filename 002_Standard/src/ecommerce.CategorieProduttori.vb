' Lets the ecommerce form add product categories and manufacturers as rows of the online shop's
' MySQL category table, and renumbers that table's left/right tree values after a category is
' added. It also fills the name/ID combo pairs that the form's selections depend on, and uploads
' product images by FTP. Each database routine builds its own MySqlConnection from the host,
' database, user and password text boxes, and prefixes every table name with
' TextBoxIkaShopTab.Text. Adding a category runs in a fixed order: AggiungiCategoria inserts the
' row, SistemaTABCategoryLeftRight renumbers the tree, and RiempiCategorieOnline reloads the
' lists. Manufacturers can also be created in bulk from the distinct supplier names of the local
' OleDb table Merce.
Imports System.Data.OleDb

Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops when the connection indicator is red, when the name matches an entry already in
    ''' ComboBoxCategoriaNome1, or when it equals the root name "Categorie". Otherwise it inserts
    ''' the row, renumbers the tree, clears the inputs and reloads the lists.
    ''' </summary>
    Private Sub AGGCategoria()
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The duplicate check only sees the list as it was last loaded. RiempiCategorieOnline
        ' reloads it at the end of this method, so a name added here is caught on the next
        ' attempt.
        For j = 0 To ComboBoxCategoriaNome1.Items.Count - 1
            If TextBox7.Text = ComboBoxCategoriaNome1.Items(j).ToString() Or TextBox7.Text = "Categorie" Then
                MsgBox("La Categoria è già presente!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Next
        ' The connection string comes from four text boxes and has a 5-second connect timeout.
        ' AggiungiCategoria opens the connection again only if it is still closed, so opening it
        ' here is harmless.
        Dim objConnection2 = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        AggiungiCategoria(TextBox7.Text, TextBox8.Text, objConnection2)
        ' Runs after the insert so the new row is included in the counts and gets its own
        ' left/right pair. It opens separate connections of its own.
        SistemaTABCategoryLeftRight()
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
        MsgBox("Categoria Aggiunta.", MsgBoxStyle.Information)
        TextBox7.Text = ""
        TextBox8.Text = ""
        RiempiCategorieOnline()
    End Sub

    ''' <summary>
    ''' Looks up the root product category named "Categorie" and inserts the new row beneath it with
    ''' depth 2, published 1 and access 'all'. The name is also written as page title and alias, and
    ''' the namekey is "product_" followed by nameKey(). The left/right values are not set here;
    ''' SistemaTABCategoryLeftRight fills them in afterwards.
    ''' </summary>
    Private Sub AggiungiCategoria(ByVal NuovaCategoria, ByVal Descrizione, ByVal objConnection2)
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        Dim comm, comm2 As MySql.Data.MySqlClient.MySqlCommand
        Dim dad As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim IdProduttoriPadre As Integer
        Dim strSQL = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='product' AND category_name='Categorie'"
        comm2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm2.ExecuteReader
        dr.Read()
        ' The first column of the first matching row is used as the parent id. If no root row
        ' exists, Read returns False and reading Item(0) raises an exception, so the insert is
        ' never reached.
        IdProduttoriPadre = dr.Item(0)
        dr.Close()
        strSQL = "INSERT INTO " & TextBoxIkaShopTab.Text & "hikashop_category "
        strSQL = strSQL & "(category_parent_id,category_type,category_name,category_description,"
        strSQL = strSQL & "category_published,category_depth,category_page_title,category_alias,category_access,category_namekey)"
        strSQL = strSQL & " VALUES "
        ' Only the integer parent id is concatenated into the SQL text. The name, description and
        ' namekey are passed as parameters, and @Nome fills three columns.
        strSQL = strSQL & "(" & IdProduttoriPadre & ",'product',@Nome,@Descrizione,"
        strSQL = strSQL & "1,2,@Nome,@Nome,'all',@NameKey)"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        comm.Parameters.AddWithValue("@Nome", NuovaCategoria)
        comm.Parameters.AddWithValue("@Descrizione", Descrizione)
        comm.Parameters.AddWithValue("@NameKey", "product_" & nameKey())
        dad = comm.ExecuteScalar()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        NUOVORIEMPI()
    End Sub

    ''' <summary>
    ''' Works the same way as AggiungiCategoria, but under the manufacturer root "Brands" and with
    ''' type 'manufacturer'. The description column receives the name as well.
    ''' </summary>
    Private Sub AggiungiProduttore(ByVal NuovoProduttore, ByVal Descrizione, ByVal objConnection2)
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        Dim comm, comm2 As MySql.Data.MySqlClient.MySqlCommand
        Dim dad As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim IdProduttoriPadre As Integer
        Dim strSQL = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='manufacturer' AND category_name='Brands'"
        comm2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm2.ExecuteReader
        dr.Read()
        IdProduttoriPadre = dr.Item(0)
        dr.Close()
        strSQL = "INSERT INTO " & TextBoxIkaShopTab.Text & "hikashop_category "
        strSQL = strSQL & "(category_parent_id,category_type,category_name,category_description,"
        strSQL = strSQL & "category_published,category_depth,category_page_title,category_alias,category_access,category_namekey)"
        strSQL = strSQL & " VALUES "
        strSQL = strSQL & "(" & IdProduttoriPadre & ",'manufacturer',@Nome,@Nome,"
        strSQL = strSQL & "1,2,@Nome,@Nome,'all',@NameKey)"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        comm.Parameters.AddWithValue("@Nome", NuovoProduttore)
        ' The "manufacturer_" prefix keeps manufacturer namekeys apart from product ones created
        ' in the same millisecond.
        comm.Parameters.AddWithValue("@NameKey", "manufacturer_" & nameKey())
        dad = comm.ExecuteScalar()
    End Sub

    ''' <summary>
    ''' For each distinct FornitoreNome in the local Merce table, checks whether a category with
    ''' that name already sits under Brands and adds it if not. The progress bar advances by one per
    ''' supplier. The form-level OleDb connection is opened if needed and left open. The tree is not
    ''' renumbered by this routine.
    ''' </summary>
    Private Sub CreaProduttoriOnlineDaMerce()
        Dim objConnection2 = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        ProgressBar4.Value = 0
        Dim Totale As Integer, IdProduttoreEC As Integer = 0
        Dim strSQL As String, IdNomeProduttore As String = ""
        Dim comm As OleDbCommand
        Dim dr As OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        ' The count sets both the progress bar maximum and the number of loop passes. It uses the
        ' same distinct subquery as the list read below, so the two agree.
        strSQL = "SELECT Count(*) FROM (SELECT distinct(FornitoreNome) FROM Merce)"
        comm = New OleDbCommand(strSQL, objConnection)
        dr = comm.ExecuteReader
        dr.Read()
        Totale = dr.Item(0)
        dr.Close()
        If Totale > 0 Then
            ProgressBar4.Maximum = Totale
            Dim comm2 As MySql.Data.MySqlClient.MySqlCommand
            Dim dr2 As MySql.Data.MySqlClient.MySqlDataReader
            Dim IdProduttoriPadre As Integer
            strSQL = "SELECT * FROM (SELECT distinct(FornitoreNome) FROM Merce)"
            comm = New OleDbCommand(strSQL, objConnection)
            dr = comm.ExecuteReader
            ' Unlike AggiungiProduttore, this lookup filters on the name only, not on the type.
            strSQL = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_name='Brands'"
            comm2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
            dr2 = comm2.ExecuteReader
            dr2.Read()
            IdProduttoriPadre = dr2.Item(0)
            dr2.Close()
            For i = 0 To Totale - 1
                dr.Read()
                ProgressBar4.Value += 1
                ' Existence is tested by name and parent together. For example, "Acme" already
                ' under Brands counts 1 and is skipped, while an "Acme" product category elsewhere
                ' counts 0, so a manufacturer is still added.
                Dim strSQL2 As String = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_name=@Nome AND category_parent_id=" & IdProduttoriPadre
                comm2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL2, objConnection2)
                comm2.Parameters.AddWithValue("@Nome", dr.Item(0).ToString)
                dr2 = comm2.ExecuteReader
                dr2.Read()
                IdProduttoreEC = dr2.Item(0)
                dr2.Close()
                If IdProduttoreEC = 0 Then
                    ' A NULL supplier name reads as an empty string through DBNull.ToString. The
                    ' already-open MySQL connection is reused, and the OleDb reader stays open on
                    ' its own connection.
                    AggiungiProduttore(dr.Item(0).ToString, "", objConnection2)
                End If
            Next
            dr.Close()

        End If
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
    End Sub

    ''' <summary>
    ''' Builds a digit string from year, month, day, hour, minute, second and millisecond. A "0" is
    ''' put in front of any of the first five fields that is below 10; milliseconds get no padding.
    ''' For example, the time part for 9:05:07 and 42 ms is "09050742", so keys can vary in length.
    ''' Two calls in the same millisecond return the same value.
    ''' </summary>
    Public Function nameKey()
        Dim bb As String = ""
        Dim cc As String = ""
        If Date.Today.Month < 10 Then bb = 0
        If Date.Today.Day < 10 Then cc = 0
        Dim gg2 As String = ""
        Dim gg3 As String = ""
        Dim gg4 As String = ""
        If Date.Now.Hour < 10 Then gg2 = 0
        If Date.Now.Minute < 10 Then gg3 = 0
        If Date.Now.Second < 10 Then gg4 = 0
        nameKey = Date.Today.Year & bb & Date.Today.Month & cc & Date.Now.Day & gg2 & Date.Now.Hour & gg3 & Date.Now.Minute & gg4 & Date.Now.Second & Date.Now.Millisecond
    End Function

    ''' <summary>
    ''' The filter's name and ID combos are filled in the same order, so the same index points at
    ''' the same category in both.
    ''' </summary>
    Private Sub ComboBoxCatFiltroNome_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCatFiltroNome.SelectedIndexChanged
        ComboBoxCatFiltroID.SelectedIndex = ComboBoxCatFiltroNome.SelectedIndex
    End Sub

    Private Sub ComboBoxForFiltroNome_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxForFiltroNome.SelectedIndexChanged
        ComboBoxForFiltroID.SelectedIndex = ComboBoxForFiltroNome.SelectedIndex

    End Sub

    ''' <summary>
    ''' Rewrites category_left/category_right across the category table. Tax rows come first,
    ''' followed by the product subtree, then the manufacturer subtree, with two numbers per leaf
    ''' and children placed in name order. The second connection is needed because objConnection2
    ''' holds an open reader while the updates run, and a MySqlConnection allows only one open
    ''' reader at a time.
    ''' </summary>
    Private Sub SistemaTABCategoryLeftRight()
        Dim objConnection2 = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        Dim objConnection3 = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        ProgressBar4.Value = 0
        Dim TotaleCat As Integer = 0, TotaleProdotti As Integer = 0
        Dim TotaleLabel As Integer = 0, TotaleMark As Integer = 0
        Dim TotaleSize As Integer = 0
        Dim LeftCorrente As Integer = 0, RightCorrente As Integer = 0
        Dim DefaultLeft As Integer = 0, DefaultRight As Integer = 0
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim dad, dad2, dad4 As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim comm, comm2 As MySql.Data.MySqlClient.MySqlCommand
        Dim IdCatCorrente As Integer = 0
        Dim DefaultInizioCat As Integer = 0
        Dim strSQL As String
        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()
        ' Each tax category other than its root takes two numbers; 3 more come before them. For
        ' example, 1 tax category gives DefaultInizioCat = 5.
        strSQL = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='tax' and category_name<>'taxation category'"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm.ExecuteReader
        dr.Read()
        TotaleLabel = dr.Item(0)
        DefaultInizioCat = 3 + (2 * TotaleLabel)
        dr.Close()
        strSQL = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='product' and category_name<>'Categorie'"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm.ExecuteReader
        dr.Read()
        TotaleCat = dr.Item(0)
        ' Continuing the example, 2 product categories give DefaultRight = 5 + 1 + 4 = 10, which
        ' is where the product subtree ends.
        DefaultRight = DefaultInizioCat + 1 + (2 * TotaleCat)
        dr.Close()
        strSQL = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='manufacturer' and category_name<>'Brands'"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm.ExecuteReader
        dr.Read()
        TotaleMark = dr.Item(0)
        DefaultLeft = DefaultRight + 1 + (2 * TotaleMark)
        dr.Close()
        RightCorrente = DefaultRight
        LeftCorrente = DefaultInizioCat
        ' Every status row, whether root or not, is given the span DefaultInizioCat to
        ' DefaultRight. The two statements write the same pair.
        strSQL = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_category SET category_left=" & LeftCorrente & ", category_right=" & RightCorrente & " WHERE category_type='status' and category_name<>'order status'"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dad = comm.ExecuteScalar()
        strSQL = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_category SET category_left=" & LeftCorrente & ", category_right=" & RightCorrente & " WHERE category_type='status' and category_name='order status'"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dad = comm.ExecuteScalar()
        strSQL = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='product' and category_name<>'Categorie' ORDER BY category_name"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm.ExecuteReader
        ' Children start one after DefaultInizioCat. In the example they receive (6,7) and (8,9),
        ' with category_ordering 1 and 2.
        IdCatCorrente = DefaultInizioCat + 1
        ' The loop reads exactly TotaleCat rows, relying on the earlier count taken with the same
        ' filter.
        For a = 0 To TotaleCat - 1
            dr.Read()
            strSQL = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_category SET category_ordering=" & a + 1 & ", category_left=" & IdCatCorrente & ", category_right=" & IdCatCorrente + 1 & " WHERE category_id=" & dr.Item(0) & ""
            comm2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection3)
            dad2 = comm2.ExecuteScalar()
            IdCatCorrente = IdCatCorrente + 2
        Next
        dr.Close()
        ' After the loop the counter holds the next free number (10 in the example), which becomes
        ' the root's right value. The root's left value is not changed.
        strSQL = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_category SET category_right=" & IdCatCorrente & " WHERE  category_type='product' and category_name='Categorie' "
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection3)
        dad2 = comm.ExecuteScalar()


        strSQL = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='manufacturer' and category_name<>'Brands' ORDER BY category_name"
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
        dr = comm.ExecuteReader
        ' Manufacturers continue after DefaultRight. In the example one manufacturer gets (11,12).
        IdCatCorrente = DefaultRight + 1
        For a = 0 To TotaleMark - 1
            dr.Read()
            strSQL = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_category SET category_ordering=" & a + 1 & ", category_left=" & IdCatCorrente & ", category_right=" & IdCatCorrente + 1 & " WHERE category_id=" & dr.Item(0) & ""
            comm2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection3)
            dad2 = comm2.ExecuteScalar()
            IdCatCorrente = IdCatCorrente + 2
        Next
        dr.Close()
        ' Brands receives left = DefaultRight and right = the next free number, giving 10 and 13
        ' in the example.
        strSQL = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_category SET category_left=" & RightCorrente & ", category_right=" & IdCatCorrente & " WHERE  category_type='manufacturer' and category_name='Brands' "
        comm = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection3)
        dad4 = comm.ExecuteScalar()
        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
    End Sub

    ''' <summary>
    ''' SalvaAccount runs before Login.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Principale.Audio("Click")
        SalvaAccount()
        Login()
    End Sub

    ''' <summary>
    ''' Each picture-box button shows its ErrorImage while the mouse is over it and its InitialImage
    ''' otherwise, so both image slots act as hover and normal pictures.
    ''' </summary>
    Private Sub PictureBox3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        PictureBox3.Image = PictureBox3.ErrorImage
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        PictureBox3.Image = PictureBox3.InitialImage
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Principale.Audio("Click")
        AGGCategoria()
    End Sub

    Private Sub PictureBox4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseEnter
        PictureBox4.Image = PictureBox4.ErrorImage
    End Sub

    Private Sub PictureBox4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        PictureBox4.Image = PictureBox4.InitialImage
    End Sub

    ''' <summary>
    ''' Does the same as Button8.
    ''' </summary>
    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        Principale.Audio("Click")
        NUOVORIEMPI()
    End Sub

    Private Sub PictureBox5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseEnter
        PictureBox5.Image = PictureBox5.ErrorImage
    End Sub

    Private Sub PictureBox5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseLeave
        PictureBox5.Image = PictureBox5.InitialImage
    End Sub

    ''' <summary>
    ''' Requires an active connection and a product code in TextBox6 before ModificaDatiOnline runs.
    ''' </summary>
    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        Principale.Audio("Click")
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            MsgBox("Nessun prodotto selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaDatiOnline()
    End Sub

    Private Sub PictureBox6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox6.MouseEnter
        PictureBox6.Image = PictureBox6.ErrorImage
    End Sub

    Private Sub PictureBox6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox6.MouseLeave
        PictureBox6.Image = PictureBox6.InitialImage
    End Sub

    ''' <summary>
    ''' A price or quantity of zero asks for confirmation, and answering No cancels. The three steps
    ''' then run in this fixed order.
    ''' </summary>
    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        Principale.Audio("Click")
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If NumericUpDown3.Value = 0 Then
            If MsgBox("Il Prezzo indicato è 0.00" & vbCrLf & "Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        If NumericUpDown1.Value = 0 Then
            If MsgBox("La Quantità indicata è 0" & vbCrLf & "Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        SPOSTANUOVAinecommerce()
        SpostaOnLine()
        AggiornaTutto()
    End Sub

    Private Sub PictureBox7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox7.MouseEnter
        PictureBox7.Image = PictureBox7.ErrorImage
    End Sub

    Private Sub PictureBox7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox7.MouseLeave
        PictureBox7.Image = PictureBox7.InitialImage
    End Sub

    ''' <summary>
    ''' Unlike PictureBox7, a quantity below 1 is refused outright instead of asking for
    ''' confirmation.
    ''' </summary>
    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        Principale.Audio("Click")
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            MsgBox("Nessun prodotto selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If NumericUpDown2.Value < 1 Then
            MsgBox("Quantità non valida!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        SPOSTANUOVAdaecommerce()
        ScaricaOnLine()
        AggiornaTutto()
    End Sub


    ''' <summary>
    ''' Categorie prodotto del negozio online (escluso il nodo radice "Categorie") nelle liste
    ''' nome/ID della scheda, dell'online e del filtro.
    ''' </summary>
    Private Sub RiempiCategorieOnline()
        ' All three pairs are cleared first, so a failed read leaves them empty or only partly
        ' filled. Adding each name and ID in the same pass keeps their indexes aligned for the
        ' SelectedIndexChanged handlers.
        ComboBoxCategoriaNome1.Items.Clear() : ComboBoxCategoriaID1.Items.Clear()
        ComboBoxCategoriaNome2.Items.Clear() : ComboBoxCategoriaID2.Items.Clear()
        ComboBoxCatFiltroNome.Items.Clear() : ComboBoxCatFiltroID.Items.Clear()
        Dim objConnection2 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        Try
            If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
            Dim strSQL As String = "SELECT category_id,category_name FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='product' AND category_name<>'Categorie' ORDER BY category_name"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
            Dim dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                ComboBoxCategoriaNome1.Items.Add(dr(1).ToString) : ComboBoxCategoriaID1.Items.Add(dr(0).ToString)
                ComboBoxCategoriaNome2.Items.Add(dr(1).ToString) : ComboBoxCategoriaID2.Items.Add(dr(0).ToString)
                ComboBoxCatFiltroNome.Items.Add(dr(1).ToString) : ComboBoxCatFiltroID.Items.Add(dr(0).ToString)
            End While
            dr.Close()
        Catch ex As Exception
            MsgBox("Impossibile leggere le categorie del negozio online.", MsgBoxStyle.Exclamation)
        End Try
        ' If Open itself failed, the state is not Open, so nothing is closed.
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
    End Sub

    ''' <summary>
    ''' Produttori del negozio online (categorie "manufacturer", escluso il nodo "Brands") nel filtro.
    ''' </summary>
    Private Sub RiempiFornitoriOnline()
        ' Follows the same clear, read and pair pattern as RiempiCategorieOnline, for the filter
        ' lists only.
        ComboBoxForFiltroNome.Items.Clear() : ComboBoxForFiltroID.Items.Clear()
        Dim objConnection2 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        Try
            If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()
            Dim strSQL As String = "SELECT category_id,category_name FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_type='manufacturer' AND category_name<>'Brands' ORDER BY category_name"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection2)
            Dim dr As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
            While dr.Read()
                ComboBoxForFiltroNome.Items.Add(dr(1).ToString) : ComboBoxForFiltroID.Items.Add(dr(0).ToString)
            End While
            dr.Close()
        Catch ex As Exception
            MsgBox("Impossibile leggere i produttori del negozio online.", MsgBoxStyle.Exclamation)
        End Try
        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
    End Sub

    ' Aggiungi Categoria, as PictureBox4.
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Principale.Audio("Click")
        AGGCategoria()
    End Sub

    ' Sincronizza, as Button3.
    Private Sub PictureBox9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox9.Click
        ' Forwards the same sender and arguments to the existing handler.
        Button3_Click(sender, e)
    End Sub

    Private Sub PictureBox8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox8.MouseEnter
        PictureBox8.Image = PictureBox8.ErrorImage
    End Sub

    Private Sub PictureBox8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox8.MouseLeave
        PictureBox8.Image = PictureBox8.InitialImage
    End Sub

    ' The lists of categories, of weight units and of images are picked from, not typed in.
    Private Sub ComboBoxElenco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxCategoriaNome1.KeyPress, ComboBoxCategoriaNome2.KeyPress, ComboBox3.KeyPress
        ' KeyPress only carries character keys, so arrow keys and the mouse can still change the
        ' selection.
        e.Handled = True
    End Sub

    ' The ID combos are kept parallel to the name combos, as the filters' are.
    Private Sub ComboBoxCategoriaNome1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCategoriaNome1.SelectedIndexChanged
        ComboBoxCategoriaID1.SelectedIndex = ComboBoxCategoriaNome1.SelectedIndex
    End Sub

    Private Sub ComboBoxCategoriaNome2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCategoriaNome2.SelectedIndexChanged
        ComboBoxCategoriaID2.SelectedIndex = ComboBoxCategoriaNome2.SelectedIndex
    End Sub

    ' An image of the online product picked by name, ID or address: the three lists show the same
    ' image, and its address on the shop's site is loaded in the picture.
    Private Sub ComboBoxImmagine_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxNomeImmagine.SelectedIndexChanged, ComboBoxIDImmagine.SelectedIndexChanged, ComboBoxUrlImmagine.SelectedIndexChanged
        ' Setting the other lists to the same index raises this handler again for them. Because an
        ' index already equal does not raise the event, the chain stops there. An index of -1
        ' clears all three lists.
        Dim Indice As Integer = CType(sender, ComboBox).SelectedIndex
        For Each Elenco As ComboBox In {ComboBoxNomeImmagine, ComboBoxIDImmagine, ComboBoxUrlImmagine}
            ' The count test skips any list shorter than the one that changed.
            If Elenco.Items.Count > Indice Then Elenco.SelectedIndex = Indice
        Next
        Try
            ' PictureBox.Load accepts either a URL or a file path. Any load failure falls back to
            ' InitialImage.
            PictureBox1.Load(ComboBoxUrlImmagine.Text)
        Catch ex As Exception
            PictureBox1.Image = PictureBox1.InitialImage
        End Try
    End Sub

    ' Sfoglia: the picture to give the online product, shown before it is sent.
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Principale.Audio("Click")
        OpenFileDialog1.Filter = "Immagini (*.jpg;*.jpeg;*.png;*.gif)|*.jpg;*.jpeg;*.png;*.gif"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBoxPercorsoImmagine.Text = OpenFileDialog1.FileName
            ' Only the bare file name is kept, and it becomes the remote file name and the
            ' database file_name.
            TextBoxNomeImmagine.Text = IO.Path.GetFileName(OpenFileDialog1.FileName)
            Try
                ' The preview falls back to InitialImage if the file cannot be read as an image.
                PictureBoxTemp.Load(OpenFileDialog1.FileName)
            Catch ex As Exception
                PictureBoxTemp.Image = PictureBoxTemp.InitialImage
            End Try
        End If
    End Sub

    ' Carica Immagine: the picture goes by FTP to the shop's upload folder (images/com_hikashop/upload,
    ' where the image list reads it from) and becomes an image of the product selected online.
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Principale.Audio("Click")
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox6.Text = "" Or TextBoxPercorsoImmagine.Text = "" Then
            MsgBox("Selezionare un prodotto online e un'immagine!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim objConnection2 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        Try
            ' The remote path is built from the FTP host, the port, a fixed folder and the chosen
            ' file name.
            Dim Invio As Net.FtpWebRequest = Net.WebRequest.Create("ftp://" & TextBoxFTPhost.Text & ":" & TextBoxFTPporta.Text & "/images/com_hikashop/upload/" & TextBoxNomeImmagine.Text)
            Invio.Method = Net.WebRequestMethods.Ftp.UploadFile
            Invio.Credentials = New Net.NetworkCredential(TextBoxFTPuser.Text, TextBoxFTPpass.Text)
            ' The whole file is read into memory and written to the request stream in one go.
            Dim Dati() As Byte = IO.File.ReadAllBytes(TextBoxPercorsoImmagine.Text)
            Using Flusso As IO.Stream = Invio.GetRequestStream()
                Flusso.Write(Dati, 0, Dati.Length)
            End Using
            ' GetResponse completes the upload, so FTP errors surface here and go to the Catch.
            Invio.GetResponse().Close()
            ' The file row is inserted only after the upload succeeds. If the insert fails, the
            ' uploaded file stays on the server without a row.
            objConnection2.Open()
            Dim comm As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO " & TabellaShop("hikashop_file") & " (file_name,file_path,file_type,file_ref_id) VALUES (@nome,@nome,'product',@idprodotto)", objConnection2)
            comm.Parameters.AddWithValue("@nome", TextBoxNomeImmagine.Text)
            ' The product id is taken from the first column of the current grid row. With no
            ' current row, CurrentRow is Nothing and the exception goes to the Catch.
            comm.Parameters.AddWithValue("@idprodotto", DataGridViewOnline.Item(0, DataGridViewOnline.CurrentRow.Index).Value)
            comm.ExecuteNonQuery()
            objConnection2.Close()
            MsgBox("Immagine caricata.", MsgBoxStyle.Information)
            TextBoxPercorsoImmagine.Text = ""
            TextBoxNomeImmagine.Text = ""
            PictureBoxTemp.Image = PictureBoxTemp.InitialImage
        Catch ex As Exception
            ' The connection may be open only when the insert itself failed. Any other failure
            ' leaves it closed.
            If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
            MsgBox("Caricamento dell'immagine non riuscito!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
