' Copies a warehouse product into an online shop's MySQL tables and moves stock between storage
' rows of a local OleDb table. SpostaOnLine opens its own MySQL connection from the connection
' text boxes and looks up the product code. It then does one of three things: adds to the
' quantity, rewrites the product with its price and category rows, or inserts all three.
' SPOSTANUOVAinecommerce uses RicavaIDmerce to get the code for the selected grid row, decrements
' the source row, then updates or creates the destination row. It works over the shared
' objConnection, which it closes before calling SpostaLaMerce. All inputs come from form controls
' and the current row of DataGridViewMagazzino.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Destination warehouse id for SPOSTANUOVAinecommerce, read through Val: text such as "3a"
    ''' counts as 3, and non-numeric text counts as 0, which then matches rows whose CampoN2 is 0.
    ''' </summary>
    Friend WithEvents TextBoxIDmagazzino As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Product code, the key every shop query in SpostaOnLine filters on, both to detect an
    ''' existing product and to fetch its product_id after a write.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Description, written to both the description and the meta-description columns.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Name, written alike to the alias, page title and name columns.
    ''' </summary>
    Friend WithEvents TextBoxNomeProdotto As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Weight; its text has commas turned into dots before it is sent as a parameter.
    ''' </summary>
    Friend WithEvents NumericUpDownKg As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Rate text, passed to Scorpora with the price and, wrapped as "IVA &lt;rate&gt;%", used to
    ''' look up the tax id.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' The connection string is built from the four connection text boxes with a 5-second connect
    ''' timeout. The open happens before the Try, so a failed open never reaches the Finally. Every
    ''' table name is the prefix typed in TextBoxIkaShopTab followed by a fixed suffix.
    ''' </summary>
    Private Sub SpostaOnLine()
        Dim MyConnection As MySqlConnection = New MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        If MyConnection.State = ConnectionState.Closed Then
            MyConnection.Open()
        End If
        Try

        Dim MyCommand As MySqlCommand
        Dim MyReader As MySqlDataReader
        ' Counting rows with the code decides between the update paths and the insert path; a code
        ' present twice still counts as existing.
        Dim findsome As Object = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codice"
        MyCommand = New MySqlCommand(findsome, MyConnection)
        MyCommand.Parameters.AddWithValue("@codice", TextBox1.Text)
        MyReader = MyCommand.ExecuteReader
        MyReader.Read()
        Dim TrovaCodice As Integer = MyReader.Item(0)
        ' Each reader is closed before the next command runs, because a MySQL connection serves
        ' only one open reader at a time.
        MyReader.Close()
        If TrovaCodice > 0 Then
            ' Yes only adds the quantity; No also rewrites every descriptive column, the price and
            ' the category.
            If MsgBox("Aggiornare solo la quantità?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The increment is done in SQL, so the stored quantity grows rather than being
                ' replaced: 5 stored plus 3 in NumericUpDown1 gives 8.
                findsome = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_product  SET product_quantity=(product_quantity+@quantita) WHERE product_code=@codice"
                Dim MyCommandUpdateProduct As New MySqlCommand(findsome, MyConnection)
                MyCommandUpdateProduct.Parameters.AddWithValue("@quantita", NumericUpDown1.Value)
                MyCommandUpdateProduct.Parameters.AddWithValue("@codice", TextBox1.Text)
                ' The statement runs for its effect; an UPDATE yields no result set, so
                ' ExecuteScalar gives Nothing here.
                Dim MySQLdata As MySqlDataAdapter = MyCommandUpdateProduct.ExecuteScalar()
            Else
                ' The manufacturer id is the category row whose name equals grid column 15 of the
                ' current row and whose type is manufacturer. Read's result is not checked, so
                ' such a row must exist for Item(0) to hold a value.
                findsome = "SELECT category_id FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_name=@fornitore AND category_type='manufacturer'"
                Dim IDEcommerceFornitore As Integer = 0
                Dim MyCommandTrovaFornitore As New MySqlCommand(findsome, MyConnection)
                MyCommandTrovaFornitore.Parameters.AddWithValue("@fornitore", DataGridViewMagazzino.Item(15, DataGridViewMagazzino.CurrentRow.Index).Value)
                Dim MyReaderTrovaFornitore As MySqlDataReader = MyCommandTrovaFornitore.ExecuteReader
                MyReaderTrovaFornitore.Read()
                IDEcommerceFornitore = MyReaderTrovaFornitore.Item(0)
                MyReaderTrovaFornitore.Close()
                ' Builds one UPDATE keyed on the product code; product_multibc is set to an empty
                ' string every time.
                findsome = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_product  SET "
                findsome = findsome & "product_alias=@nome,product_page_title=@nome,"
                '---colonna Nome
                findsome = findsome & "product_name=@nome,product_description=@descrizione,product_meta_description=@descrizione,product_quantity=(product_quantity+@quantita),"
                findsome = findsome & "product_sort_price=@prezzo,product_weight=@peso,product_weight_unit=@unitapeso,product_tax_id=@tassa,product_manufacturer_id=@idfornitore,"
                findsome = findsome & "product_category_id=@categoria,product_multibc=''"
                findsome = findsome & " WHERE product_code=@codice"
                Dim MyCommandUpdateProduct As New MySqlCommand(findsome, MyConnection)
                MyCommandUpdateProduct.Parameters.AddWithValue("@nome", TextBoxNomeProdotto.Text)
                MyCommandUpdateProduct.Parameters.AddWithValue("@descrizione", TextBox3.Text)
                MyCommandUpdateProduct.Parameters.AddWithValue("@quantita", NumericUpDown1.Value)
                ' The price is Scorpora's result for NumericUpDown3 and the rate, turned to text
                ' with the decimal comma made a dot, e.g. 12,50 becomes "12.50". The same
                ' conversion feeds the price table below.
                MyCommandUpdateProduct.Parameters.AddWithValue("@prezzo", Scorpora(NumericUpDown3.Value, ComboBox1.Text).ToString.Replace(",", "."))
                MyCommandUpdateProduct.Parameters.AddWithValue("@peso", NumericUpDownKg.Value.ToString.Replace(",", "."))
                MyCommandUpdateProduct.Parameters.AddWithValue("@unitapeso", ComboBox2.Text)
                ' The tax id comes from RicavaIDtax on this same connection; a rate of 22 gives
                ' the lookup name "IVA 22%".
                MyCommandUpdateProduct.Parameters.AddWithValue("@tassa", RicavaIDtax("IVA " & ComboBox1.Text & "%", MyConnection))
                MyCommandUpdateProduct.Parameters.AddWithValue("@idfornitore", IDEcommerceFornitore)
                ' The category id is the raw text of ComboBoxCategoriaID1; the same text goes to
                ' the product-category link below.
                MyCommandUpdateProduct.Parameters.AddWithValue("@categoria", ComboBoxCategoriaID1.Text)
                MyCommandUpdateProduct.Parameters.AddWithValue("@codice", TextBox1.Text)
                Dim MySQLdata As MySqlDataAdapter = MyCommandUpdateProduct.ExecuteScalar()

                'Prendo l'ID prodotto e aggiorno le tabelle correlate
                findsome = "SELECT product_id FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codice"

                ' product_id is re-read by code after the update; with duplicate codes, the first
                ' returned row is used.
                Dim MyCommand2 As New MySqlCommand(findsome, MyConnection)
                MyCommand2.Parameters.AddWithValue("@codice", TextBox1.Text)
                Dim MyReader2 As MySqlDataReader = MyCommand2.ExecuteReader
                MyReader2.Read()

                Dim IDEcommerce As Integer = MyReader2.Item(0)
                MyReader2.Close()

                ' Every price row of the product gets the new value, whatever its currency.
                findsome = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_price  SET price_value=@prezzo WHERE price_product_id=@idprodotto"
                Dim MyCommandUpdatePrice As New MySqlCommand(findsome, MyConnection)
                MyCommandUpdatePrice.Parameters.AddWithValue("@prezzo", Scorpora(NumericUpDown3.Value, ComboBox1.Text).ToString.Replace(",", "."))
                MyCommandUpdatePrice.Parameters.AddWithValue("@idprodotto", IDEcommerce)
                Dim MySQLDsata2 As MySqlDataAdapter = MyCommandUpdatePrice.ExecuteScalar()

                ' Every category link of the product is moved to the chosen category.
                findsome = "UPDATE " & TextBoxIkaShopTab.Text & "hikashop_product_category  SET category_id=@categoria WHERE product_id=@idprodotto"
                Dim MyCommandUpdateCategory As New MySqlCommand(findsome, MyConnection)
                MyCommandUpdateCategory.Parameters.AddWithValue("@categoria", ComboBoxCategoriaID1.Text)
                MyCommandUpdateCategory.Parameters.AddWithValue("@idprodotto", IDEcommerce)
                Dim MySQLDsata3 As MySqlDataAdapter = MyCommandUpdateCategory.ExecuteScalar()
            End If
            ' Shown after either update choice.
            MsgBox("Prodotto Aggiornato.", MsgBoxStyle.Information)
        Else
            ' Insert path, reached only when no row has the code.
            Dim IDEcommerceFornitore As Integer = 0
            findsome = "SELECT category_id FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_name=@fornitore AND category_type='manufacturer'"

            Dim MyCommandTrovaFornitore As New MySqlCommand(findsome, MyConnection)
            MyCommandTrovaFornitore.Parameters.AddWithValue("@fornitore", DataGridViewMagazzino.Item(15, DataGridViewMagazzino.CurrentRow.Index).Value)
            Dim MyReaderTrovaFornitore As MySqlDataReader = MyCommandTrovaFornitore.ExecuteReader
            MyReaderTrovaFornitore.Read()
            IDEcommerceFornitore = MyReaderTrovaFornitore.Item(0)
            MyReaderTrovaFornitore.Close()

            ' New products are published, of type main and condition NewCondition; columns not
            ' listed take the table's defaults.
            findsome = "INSERT INTO " & TextBoxIkaShopTab.Text & "hikashop_product (" &
                "product_published,product_type,product_alias,product_page_title,product_name,product_description,product_meta_description,product_quantity," &
                "product_code,product_sort_price,product_weight,product_weight_unit,product_tax_id,product_condition,product_manufacturer_id,product_category_id,product_multibc" &
                ") VALUES (" &
            "1,'main',@nome,@nome,@nome,@descrizione,@descrizione,@quantita," &
            "@codice,@prezzo,@peso,@unitapeso,@tassa,'NewCondition',@idfornitore,@categoria,''" &
            ")"
            Dim MyCommandInsert As New MySqlCommand(findsome, MyConnection)
            MyCommandInsert.Parameters.AddWithValue("@nome", TextBoxNomeProdotto.Text)
            MyCommandInsert.Parameters.AddWithValue("@descrizione", TextBox3.Text)
            MyCommandInsert.Parameters.AddWithValue("@quantita", NumericUpDown1.Value)
            MyCommandInsert.Parameters.AddWithValue("@codice", TextBox1.Text)
            MyCommandInsert.Parameters.AddWithValue("@prezzo", Scorpora(NumericUpDown3.Value, ComboBox1.Text).ToString.Replace(",", "."))
            MyCommandInsert.Parameters.AddWithValue("@peso", NumericUpDownKg.Value.ToString.Replace(",", "."))
            MyCommandInsert.Parameters.AddWithValue("@unitapeso", ComboBox2.Text)
            MyCommandInsert.Parameters.AddWithValue("@tassa", RicavaIDtax("IVA " & ComboBox1.Text & "%", MyConnection))
            MyCommandInsert.Parameters.AddWithValue("@idfornitore", IDEcommerceFornitore)
            MyCommandInsert.Parameters.AddWithValue("@categoria", ComboBoxCategoriaID1.Text)
            Dim MydataInsert As MySqlDataAdapter = MyCommandInsert.ExecuteScalar()

            'Prendo l'ID prodotto e aggiorno le tabelle correlate
            findsome = "SELECT product_id FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codice"

            ' The new product_id is found by code, not returned by the insert, so the code must
            ' identify the product just written.
            Dim MyCommand2 As New MySqlCommand(findsome, MyConnection)
            MyCommand2.Parameters.AddWithValue("@codice", TextBox1.Text)
            Dim MyReader2 As MySqlDataReader = MyCommand2.ExecuteReader
            MyReader2.Read()

            Dim IDEcommerce As Integer = MyReader2.Item(0)
            MyReader2.Close()

            ' Links the new product to the chosen category.
            findsome = "INSERT INTO " & TextBoxIkaShopTab.Text & "hikashop_product_category (category_id,product_id) VALUES (@categoria,@idprodotto)"
            Dim MyCommandCateg As New MySqlCommand(findsome, MyConnection)
            MyCommandCateg.Parameters.AddWithValue("@categoria", ComboBoxCategoriaID1.Text)
            MyCommandCateg.Parameters.AddWithValue("@idprodotto", IDEcommerce)
            Dim MydataCateg As MySqlDataAdapter = MyCommandCateg.ExecuteScalar()

            ' The price row is stored with currency id 1 and the same converted price as the
            ' product row.
            findsome = "INSERT INTO " & TextBoxIkaShopTab.Text & "hikashop_price (price_currency_id,price_product_id,price_value) VALUES (1,@idprodotto,@prezzo)"
            Dim MyCommandPrice As New MySqlCommand(findsome, MyConnection)
            MyCommandPrice.Parameters.AddWithValue("@idprodotto", IDEcommerce)
            MyCommandPrice.Parameters.AddWithValue("@prezzo", Scorpora(NumericUpDown3.Value, ComboBox1.Text).ToString.Replace(",", "."))
            Dim MydataPrice As MySqlDataAdapter = MyCommandPrice.ExecuteScalar()

            MsgBox("Prodotto Caricato.", MsgBoxStyle.Information)
        End If

        Finally
            ' Closes only what this method opened; the MySQL connection is local to it.
            If MyConnection.State = ConnectionState.Open Then MyConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns column 1 of the Table20 row whose ID equals the argument, converted to Integer;
    ''' declared without a type, it hands back an Object. This is the same column position
    ''' SPOSTANUOVAinecommerce later copies into CODICE. The ID is concatenated unquoted, so it must
    ''' be numeric, and a missing row makes Item fail. The shared objConnection is left open for the
    ''' caller.
    ''' </summary>
    Public Function RicavaIDmerce(IDtab20 As Object)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim findsome As Object = "SELECT * FROM Table20 WHERE ID=" & IDtab20
        Dim objCmdSelect As OleDbCommand
        objCmdSelect = New OleDbCommand(findsome, objConnection)
        Dim objDR As OleDbDataReader
        objDR = objCmdSelect.ExecuteReader()
        objDR.Read()
        Dim ValoreCel As Integer = objDR.Item(1)
        objDR.Close()
        Return ValoreCel
    End Function


    ''' <summary>
    ''' Moves NumericUpDown1 units of the selected product between two Table20 rows that share a
    ''' CODICE. The source row has CampoN2 equal to ComboBoxIDMag, and the destination row has
    ''' CampoN2 equal to TextBoxIDmagazzino.
    ''' </summary>
    Private Sub SPOSTANUOVAinecommerce()
        '1)scarichiamo qta merce in entrata 4)inserire id magazzino
        Dim ID As Object = RicavaIDmerce(Int(DataGridViewMagazzino.CurrentRow.Cells(0).Value.ToString))
        ' The source quantity comes from grid column 1, not from the database, so the written
        ' value depends on the grid showing current data.
        Dim CampoN1 As Double = DataGridViewMagazzino.CurrentRow.Cells(1).Value

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Arithmetic binds tighter than &, so the subtraction happens before concatenation: grid
        ' 10 minus 3 moved writes CampoN1=7.
        Dim findsome As String = "UPDATE Table20 SET CampoN1=" & CampoN1 - NumericUpDown1.Value * 1 & ""
        findsome = findsome & " WHERE CODICE='" & ID & "' AND CampoN2=" & Val(ComboBoxIDMag.Text) & ""
        Dim objCmdUpdate As New OleDbCommand(findsome, objConnection)
        Dim objdata As OleDbDataAdapter
        ' This decrement is written before the Try, and nothing ties it to the destination write,
        ' so later failures leave it in place.
        objdata = objCmdUpdate.ExecuteScalar()
        '2)ricaviamo id magazzino ed inseriamo
        findsome = "SELECT * FROM Table20 WHERE CampoN2=" & Val(ComboBoxIDMag.Text) & " AND CODICE='" & ID & "'"
        Dim objCmdSelect As OleDbCommand
        objCmdSelect = New OleDbCommand(findsome, objConnection)
        Dim objDR As OleDbDataReader = Nothing
        Try
        objDR = objCmdSelect.ExecuteReader()
        objDR.Read()
        ' The number of destination rows with the same code chooses between update and insert.
        findsome = "SELECT Count(*) FROM Table20 WHERE CampoN2=" & Val(TextBoxIDmagazzino.Text) & " AND CODICE='" & ID & "'"
        Dim objCmdTrova As New OleDbCommand(findsome, objConnection)
        Dim objDrTrova As OleDbDataReader = objCmdTrova.ExecuteReader()
        objDrTrova.Read()
        Dim CampoN1Prodotto As Integer = objDrTrova.Item(0)
        objDrTrova.Close()
        'se c'è lo aggiorna
        If CampoN1Prodotto > 0 Then
            ' The destination row is read only for its column at position 25, which is added to
            ' below.
            findsome = "SELECT * FROM Table20 WHERE CampoN2=" & Val(TextBoxIDmagazzino.Text) & " AND CODICE='" & ID & "'"
            Dim objCmdSelectUpdate As OleDbCommand
            objCmdSelectUpdate = New OleDbCommand(findsome, objConnection)
            Dim objDRUpdate As OleDbDataReader
            objDRUpdate = objCmdSelectUpdate.ExecuteReader()
            objDRUpdate.Read()

            ' Text values are quoted with single quotes doubled, so l'olio is written as l''olio
            ' inside the literal.
            findsome = "UPDATE Table20 SET CODICE='" & objDR.Item(1).ToString.Replace("'", "''") & "',"
            findsome = findsome & "CampoA1='" & objDR.Item(2).ToString.Replace("'", "''") & "',CampoA2='" & objDR.Item(3).ToString.Replace("'", "''") & "',"
            findsome = findsome & "CampoA3='" & objDR.Item(4).ToString.Replace("'", "''") & "',CampoA4='" & objDR.Item(5).ToString.Replace("'", "''") & "',"
            findsome = findsome & "CampoA5='" & objDR.Item(6).ToString.Replace("'", "''") & "',CampoA6='" & objDR.Item(7).ToString.Replace("'", "''") & "',"
            findsome = findsome & "CampoA7='" & objDR.Item(8).ToString.Replace("'", "''") & "',CampoA8='" & objDR.Item(9).ToString.Replace("'", "''") & "',"
            findsome = findsome & "CampoA9='" & objDR.Item(10).ToString.Replace("'", "''") & "',CampoA10='" & objDR.Item(11).ToString.Replace("'", "''") & "',"
            findsome = findsome & "CampoA11='" & objDR.Item(12).ToString.Replace("'", "''") & "',"
            ' Only positions 1-12, 22, 23 and 35-38 of the source row reach the destination;
            ' positions 13-21 and 24-34 are not copied.
            findsome = findsome & "CampoV1='" & objDR.Item(22).ToString.Replace("'", "''") & "',CampoV2='" & objDR.Item(23).ToString.Replace("'", "''") & "',"

            findsome = findsome & "Note1='" & objDR.Item(35).ToString.Replace("'", "''") & "',Note2='" & objDR.Item(36).ToString.Replace("'", "''") & "',"
            findsome = findsome & "Note3='" & objDR.Item(37).ToString.Replace("'", "''") & "',Note4='" & objDR.Item(38).ToString.Replace("'", "''") & "',"
            ' The destination quantity becomes the moved units plus its column-25 value, e.g. 3 +
            ' 5 writes '8'; CampoN2 is rewritten with the same destination id.
            findsome = findsome & "CampoN1='" & (NumericUpDown1.Value * 1 + objDRUpdate.Item(25)) * 1 & "',CampoN2=" & Val(TextBoxIDmagazzino.Text) & ""

            findsome = findsome & " WHERE CODICE='" & ID & "' AND CampoN2=" & Val(TextBoxIDmagazzino.Text) & ""
            Dim objCmdUpdateMag As New OleDbCommand(findsome, objConnection)

            Dim objDrUpdateMag As OleDbDataAdapter
            objDrUpdateMag = objCmdUpdateMag.ExecuteScalar()
            objDRUpdate.Close()
        Else
            'se non c'è lo inserisce

            findsome = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
            findsome = findsome & "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
            findsome = findsome & "CampoV1,CampoV2,"
            findsome = findsome & "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
            ' Same source positions as the update path, in the order of the column list above.
            findsome = findsome & "'" & objDR.Item(1).ToString.Replace("'", "''") & "','" & objDR.Item(2).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & objDR.Item(3).ToString.Replace("'", "''") & "','" & objDR.Item(4).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & objDR.Item(5).ToString.Replace("'", "''") & "','" & objDR.Item(6).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & objDR.Item(7).ToString.Replace("'", "''") & "','" & objDR.Item(8).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & objDR.Item(9).ToString.Replace("'", "''") & "','" & objDR.Item(10).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & objDR.Item(11).ToString.Replace("'", "''") & "','" & objDR.Item(12).ToString.Replace("'", "''") & "',"

            findsome = findsome & "'" & objDR.Item(22).ToString.Replace("'", "''") & "','" & objDR.Item(23).ToString.Replace("'", "''") & "',"

            findsome = findsome & "'" & objDR.Item(35).ToString.Replace("'", "''") & "','" & objDR.Item(36).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & objDR.Item(37).ToString.Replace("'", "''") & "','" & objDR.Item(38).ToString.Replace("'", "''") & "',"
            findsome = findsome & "'" & NumericUpDown1.Value * 1 * 1 & "'," & Val(TextBoxIDmagazzino.Text) & "" 'campoN2 è ID magazzino
            findsome = findsome & ")"
            Dim objCmdSpostaMag As New OleDbCommand(findsome, objConnection)
            Dim objdataSposta As OleDbDataAdapter
            objdataSposta = objCmdSpostaMag.ExecuteScalar()
        End If
        Finally
        ' The source reader and the shared connection are closed here whether or not the writes
        ' succeeded.
        If objDR IsNot Nothing Then objDR.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try

        ' Runs only when nothing above threw, and finds objConnection already closed.
        SpostaLaMerce()
    End Sub

End Class
