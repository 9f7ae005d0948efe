' Lookup helpers and grid handling for a Windows Forms form that reads product data from two
' stores. One is a local database reached through the shared OleDb connection objConnection. The
' other is a MySQL shop database whose host, name, user, password and table prefix come from the
' form's text boxes. Local lookups open objConnection only when it is closed and close it again
' before returning, while each MySQL lookup builds and closes its own connection. Selecting a row
' in DataGridViewOnline copies its cells into the edit fields, asks RicavaIvaOnlineDaID for the
' VAT rate and fills three aligned image lists from the shop's file table. AggiornaTutto resets
' the inputs, sets the quantity labels to the text that makes the selection handler skip, and then
' reloads the data.
Imports System
Imports System.Drawing
Imports System.Threading
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    'dichiarazione delle varie connessioni  

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These two controls are filled through their Text property from columns 6 and 7 of the
    ''' selected online row.
    ''' </summary>
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Builds a multi-line description for a local barcode. The Merce row gives a type code, and
    ''' the TipologieMerce row for that type supplies the labels placed before the Merce values.
    ''' </summary>
    Function RicavaDescrizioneDaMerce(barcode)
        Dim descrizione As String = ""
        Dim tipo As String = ""
        ' The shared connection is opened only if closed and is closed again on both return paths,
        ' so each call leaves it closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim SQLQ = "SELECT * FROM Merce  WHERE CODBAR=?"
        Dim objCommand As OleDbCommand = New OleDbCommand(SQLQ, objConnection)
        objCommand.Parameters.AddWithValue("?", "" & barcode)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        ' A barcode with no matching row closes the reader and the connection and returns an
        ' empty description.
        If Not objDataReader.Read() Then
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Return descrizione
        End If
        ' Column 12 of the product row is the type code: it keys the TipologieMerce lookup and
        ' selects the optical extras below.
        tipo = objDataReader.Item(12)
        SQLQ = "SELECT * FROM TipologieMerce  WHERE Tipologia=?"
        Dim objCommandTipo As OleDbCommand = New OleDbCommand(SQLQ, objConnection)
        objCommandTipo.Parameters.AddWithValue("?", tipo)
        Dim objDataReaderTipo As OleDbDataReader = objCommandTipo.ExecuteReader()
        ' The Read result is not checked; with no matching type row the Item reads below raise an
        ' exception.
        objDataReaderTipo.Read()

        ' Each line pairs a label from the type row (columns 2 to 5) with a product value (columns
        ' 5, 6, 10, 11); a label "Colore" and value "Rosso" give "Colore : Rosso" plus a newline.
        descrizione &= objDataReaderTipo.Item(2) & " : " & objDataReader.Item(5) & vbNewLine
        descrizione &= objDataReaderTipo.Item(3) & " : " & objDataReader.Item(6) & vbNewLine
        descrizione &= objDataReaderTipo.Item(4) & " : " & objDataReader.Item(10) & vbNewLine
        descrizione &= objDataReaderTipo.Item(5) & " : " & objDataReader.Item(11) & vbNewLine


        ' Extra lines are added only when Principale's text contains "Ottica" (case-sensitive).
        ' Type LAC adds columns 20 and 21, LENTE adds columns 20 and 22, and any other type adds
        ' nothing.
        If Principale.Text.Contains("Ottica") Then
            If tipo = "LAC" Then
                descrizione &= "Sfera : " & objDataReader.Item(20) & vbNewLine
                descrizione &= "Durata : " & objDataReader.Item(21) & vbNewLine
            End If
            If tipo = "LENTE" Then
                descrizione &= "Sfera : " & objDataReader.Item(20) & vbNewLine
                descrizione &= "Tipo : " & objDataReader.Item(22) & vbNewLine
            End If
        End If


        objDataReaderTipo.Close()
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Return descrizione
    End Function

    ''' <summary>
    ''' Returns the suggested VAT for a barcode in two steps: CODICE from the Table20 row whose
    ''' CampoA1 equals the barcode, then IVAConsigliata from the Materiale row whose Merce equals
    ''' that code. With no matching row, Item raises an exception.
    ''' </summary>
    Function RicavaIvaMateriale(barcode)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim SQLQ = "SELECT CODICE FROM Table20 WHERE CampoA1=?"
        Dim objCommand As OleDbCommand = New OleDbCommand(SQLQ, objConnection)
        objCommand.Parameters.AddWithValue("?", "" & barcode)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        Dim IDPRODOTTO As Integer = objDataReader.Item(0)
        ' The first reader is closed before the second command runs on the same connection.
        objDataReader.Close()

        ' IDPRODOTTO is an Integer, so only digits are concatenated into the query.
        SQLQ = "SELECT IVAConsigliata FROM Materiale  WHERE Merce=" & IDPRODOTTO
        Dim objCommandMerce As OleDbCommand = New OleDbCommand(SQLQ, objConnection)
        Dim objDataReaderIvaConsigliata As OleDbDataReader = objCommandMerce.ExecuteReader()

        objDataReaderIvaConsigliata.Read()
        ' The value is converted to Integer, so a fractional rate is rounded by the VB conversion
        ' rules.
        Dim ivaConsigliataMateriale As Integer = objDataReaderIvaConsigliata.Item(0)
        objDataReaderIvaConsigliata.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Return ivaConsigliataMateriale

    End Function

    ''' <summary>
    ''' Opens a MySQL connection built from the text boxes with a 5-second connect timeout, finds
    ''' the product by code and returns column 3 of the first matching row as a string.
    ''' </summary>
    Function RicavaDescrizione2(codbar)
        Dim Codprodotto As String
        Dim objDataReader2 As MySqlDataReader
        Dim mysqlconn As MySqlConnection
        mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
        If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()

        ' The table name is the prefix from TextBoxIkaShopTab followed by "hikashop_product";
        ' prefix "abc_" gives "abc_hikashop_product".
        Dim SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codbar"
        Dim query2 As MySqlCommand
        query2 = New MySqlCommand(SQLQ, mysqlconn)
        query2.Parameters.AddWithValue("@codbar", codbar.ToString)
        objDataReader2 = query2.ExecuteReader
        ' With no matching product, Read returns False and the Item read raises an exception.
        objDataReader2.Read()
        Codprodotto = objDataReader2.Item(3)
        objDataReader2.Close()
        If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()

        Return Codprodotto
    End Function
    ''' <summary>
    ''' Runs the same lookup as RicavaDescrizione2 and returns the same column 3 value.
    ''' </summary>
    Function RicavaDescrizione(codbar)
        Dim Codprodotto As String
        Dim objDataReader2 As MySqlDataReader
        Dim mysqlconn As MySqlConnection
        mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
        If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()

        Dim SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codbar"
        Dim query2 As MySqlCommand
        query2 = New MySqlCommand(SQLQ, mysqlconn)
        query2.Parameters.AddWithValue("@codbar", codbar.ToString)
        objDataReader2 = query2.ExecuteReader
        objDataReader2.Read()
        Codprodotto = objDataReader2.Item(3)
        objDataReader2.Close()
        If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()
        Return Codprodotto
    End Function
    ''' <summary>
    ''' Resolves a product code to a category name with three queries on one connection: the product
    ''' id (column 0), the linked category id, then the category name (column 3).
    ''' </summary>
    Function RicavaCategoria(codbar)

        Dim NomeCategoria As String

        Dim mysqlconn As MySqlConnection
        mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
        If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()

        'RICAVO ID PRODOTTO
        Dim SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codbar"
        Dim newcommand = New MySqlCommand(SQLQ, mysqlconn)
        newcommand.Parameters.AddWithValue("@codbar", codbar.ToString)
        Dim mydatareader = newcommand.ExecuteReader
        Dim Codprodotto As String
        mydatareader.Read()
        Codprodotto = mydatareader.Item(0)
        mydatareader.Close()


        'RICAVO ID CATEGORIA
        SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product_category WHERE product_id=@idprodotto"
        Dim newcommand4 = New MySqlCommand(SQLQ, mysqlconn)
        newcommand4.Parameters.AddWithValue("@idprodotto", Codprodotto)
        Dim mydatareader4 = newcommand4.ExecuteReader
        Dim CodCategoria As String
        ' Only the first link row is read, so for a product in several categories the name comes
        ' from whichever row the server returns first.
        mydatareader4.Read()
        CodCategoria = mydatareader4.Item(1)
        mydatareader4.Close()

        'RICAVO NOME CATEGORIA
        SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_id=@idcategoria"
        Dim newcommand3 = New MySqlCommand(SQLQ, mysqlconn)
        newcommand3.Parameters.AddWithValue("@idcategoria", CodCategoria)
        Dim mydatareader3 = newcommand3.ExecuteReader
        mydatareader3.Read()
        NomeCategoria = mydatareader3.Item(3)
        mydatareader3.Close()

        If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()
        ' A product whose category is named "Categorie" is reported as "Nessuna".
        If NomeCategoria = "Categorie" Then NomeCategoria = "Nessuna"
        Return NomeCategoria
    End Function

    ''' <summary>
    ''' Reports whether a product code exists in the shop table. When PictureBoxCollegamento is red
    ''' it returns False without opening any connection.
    ''' </summary>
    Function PresenzaOnline(codbar)

        If PictureBoxCollegamento.BackColor = Color.Red Then
            Return False
        End If
        Dim RICcodbar As Integer
        Dim mysqlconn As MySqlConnection
        mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
        If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()

        Dim SQLQ = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_code=@codbar"
        Dim newcommand = New MySqlCommand(SQLQ, mysqlconn)
        newcommand.Parameters.AddWithValue("@codbar", codbar.ToString)
        Dim mydatareader = newcommand.ExecuteReader
        mydatareader.Read()
        ' The count is stored in an Integer; any count above zero returns True.
        RICcodbar = mydatareader.Item(0)
        mydatareader.Close()
        If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()
        If RICcodbar > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub DataGridViewOnline_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewOnline.CellContentClick

    End Sub

    ''' <summary>
    ''' Loads the selected online row into the edit fields and then lists the product's images from
    ''' the shop database.
    ''' </summary>
    Private Sub DataGridViewOnline_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewOnline.SelectionChanged
        ' AggiornaTutto sets Label16 to exactly this text; while it holds that value, selection
        ' changes load nothing.
        If Label16.Text = "Q.tà : " Then Exit Sub
        TextBox2.Text = DataGridViewOnline.Item(2, DataGridViewOnline.CurrentRow.Index).Value
        NumericUpDown2.Value = 0
        ' Column 1 is the quantity. For example, 7 gives Maximum 7, and the control then starts at
        ' 7; -1 gives Maximum 0 and Value 0.
        If DataGridViewOnline.Item(1, DataGridViewOnline.CurrentRow.Index).Value = -1 Then
            NumericUpDown2.Maximum = 0
        Else
            NumericUpDown2.Maximum = DataGridViewOnline.Item(1, DataGridViewOnline.CurrentRow.Index).Value
        End If
        NumericUpDown2.Value = NumericUpDown2.Maximum
        TextBox6.Text = DataGridViewOnline.Item(2, DataGridViewOnline.CurrentRow.Index).Value
        TextBox4.Text = DataGridViewOnline.Item(3, DataGridViewOnline.CurrentRow.Index).Value
        TextBox5.Text = DataGridViewOnline.Item(4, DataGridViewOnline.CurrentRow.Index).Value
        ' This call opens its own connection before the Try starts, so it has its own handler;
        ' on a database error the VAT field is cleared.
        Try
            ' Column 0 of the row is the shop product id, used here and for the image queries
            ' below.
            ComboBox4.Text = RicavaIvaOnlineDaID(DataGridViewOnline.Item(0, DataGridViewOnline.CurrentRow.Index).Value)
        Catch ex As Exception
            ComboBox4.Text = ""
        End Try
        ComboBox3.Text = DataGridViewOnline.Item(8, DataGridViewOnline.CurrentRow.Index).Value
        ComboBoxCategoriaNome2.Text = DataGridViewOnline.Item(5, DataGridViewOnline.CurrentRow.Index).Value
        NumericUpDown5.Text = DataGridViewOnline.Item(6, DataGridViewOnline.CurrentRow.Index).Value
        NumericUpDown4.Text = DataGridViewOnline.Item(7, DataGridViewOnline.CurrentRow.Index).Value

        ' The image lists are emptied first so that a product with no images shows nothing from
        ' the previous selection.
        ComboBoxNomeImmagine.Text = ""
        ComboBoxIDImmagine.Text = ""
        ComboBoxUrlImmagine.Text = ""
        ComboBoxNomeImmagine.Items.Clear()
        ComboBoxIDImmagine.Items.Clear()
        ComboBoxUrlImmagine.Items.Clear()

        PictureBox1.Image = PictureBox1.InitialImage
        ' Declared outside the Try as Nothing so the Finally closes it only if it was created.
        Dim mysqlconn As MySqlConnection = Nothing
        Try
            mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
            If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()
            ' The label shows 0 before the count runs, so it stays at 0 if the query fails.
            Label25.Text = "Numero di Immagini : " & "0"

            Dim SQLQ3 = "SELECT count(*) FROM " & TextBoxIkaShopTab.Text & "hikashop_file WHERE file_ref_id=@idprodotto AND file_type='product'"
            Dim newcommand3 = New MySqlCommand(SQLQ3, mysqlconn)
            newcommand3.Parameters.AddWithValue("@idprodotto", DataGridViewOnline.Item(0, DataGridViewOnline.CurrentRow.Index).Value)
            Dim mydatareader3 = newcommand3.ExecuteReader
            mydatareader3.Read()
            Dim RICcodbar2 As Integer = mydatareader3.Item(0)
            mydatareader3.Close()

            Label25.Text = "Numero di Immagini : " & RICcodbar2

            If RICcodbar2 > 0 Then

                Dim SQLQ2 = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_file WHERE file_ref_id=@idprodotto AND file_type='product' ORDER BY file_name"
                Dim newcommand2 = New MySqlCommand(SQLQ2, mysqlconn)
                newcommand2.Parameters.AddWithValue("@idprodotto", DataGridViewOnline.Item(0, DataGridViewOnline.CurrentRow.Index).Value)
                Dim mydatareader2 = newcommand2.ExecuteReader


                ' The loop reads exactly the counted number of rows. Each row adds its name
                ' (column 1), id (column 0) and URL at the same index in the three lists, keeping
                ' them aligned.
                For x As Integer = 0 To RICcodbar2 - 1
                    mydatareader2.Read()
                    ComboBoxNomeImmagine.Items.Add(mydatareader2.Item(1))
                    ComboBoxIDImmagine.Items.Add(mydatareader2.Item(0))
                    ' The URL joins TextBoxWebClient's text with the upload path and the file
                    ' column; base B and file f.jpg give B/images/com_hikashop/upload/f.jpg.
                    ComboBoxUrlImmagine.Items.Add(TextBoxWebClient.Text & "/images/com_hikashop/upload/" & mydatareader2.Item(3))
                Next


                mydatareader2.Close()
                ' With the text cleared above, SelectionStart is 0, so the first image name is
                ' selected.
                ComboBoxNomeImmagine.SelectedIndex = ComboBoxNomeImmagine.SelectionStart


            End If
            MsgBox("Prodotto selezionato", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)

        Catch ex As Exception
            ' Any database or reader failure leaves the placeholder image shown, and no message
            ' box appears.
            PictureBox1.Image = PictureBox1.InitialImage
        Finally
            If mysqlconn IsNot Nothing Then mysqlconn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads column 12 of the product row as a category id and derives the VAT rate from that
    ''' category's name. Id 0 returns 0 without the second query.
    ''' </summary>
    Function RicavaIvaOnlineDaID(IDprodotto)
        Dim mysqlconn As MySqlConnection
        mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
        If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()

        Dim SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_id=@idprodotto"
        Dim newcommand = New MySqlCommand(SQLQ, mysqlconn)
        newcommand.Parameters.AddWithValue("@idprodotto", "" & IDprodotto)
        Dim mydatareader = newcommand.ExecuteReader
        Dim IDCategoriaProdotto As Integer
        mydatareader.Read()
        IDCategoriaProdotto = mydatareader.Item(12)
        mydatareader.Close()

        If IDCategoriaProdotto = 0 Then
            If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()
            Return 0
        End If

        SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_category WHERE category_id='" & IDCategoriaProdotto & "'"
        Dim newcommand2 = New MySqlCommand(SQLQ, mysqlconn)
        Dim mydatareader2 = newcommand2.ExecuteReader
        Dim Inf As String
        ' The VAT rate is read from the category name. For example, "IVA 22%" becomes "22" and
        ' then 22. A name with other text, or no category row, gives 0.
        If mydatareader2.Read() Then Inf = mydatareader2.Item(3).ToString.Replace("IVA ", "").Replace("%", "")
        mydatareader2.Close()

        ' Inf is a String, so the result is text: "22.5" passes IsNumeric, Int drops the fraction
        ' and Inf holds "22"; non-numeric text becomes "0".
        If Not (IsNumeric(Inf)) Then Inf = 0 Else Inf = Int(Inf)

        If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()
        Return Inf
    End Function
    ''' <summary>
    ''' Returns column 19 of the shop product row with the given id as a string. With no matching
    ''' row, Item raises an exception.
    ''' </summary>
    Function RicavaPesoOnlineDaID(IDprodotto)

        Dim mysqlconn As MySqlConnection
        mysqlconn = New MySqlConnection("Data Source=" + TextBoxDBHost.Text + ";Database=" + TextBoxDBName.Text + ";User=" + TextBoxDBUser.Text + ";Password=" + TextBoxDBPass.Text + ";Connect Timeout=5;")
        If mysqlconn.State = ConnectionState.Closed Then mysqlconn.Open()

        Dim SQLQ = "SELECT * FROM " & TextBoxIkaShopTab.Text & "hikashop_product WHERE product_id=@idprodotto"
        Dim newcommand = New MySqlCommand(SQLQ, mysqlconn)
        newcommand.Parameters.AddWithValue("@idprodotto", "" & IDprodotto)
        Dim mydatareader = newcommand.ExecuteReader
        Dim Peso As String
        mydatareader.Read()
        Peso = mydatareader.Item(19)
        mydatareader.Close()
        If mysqlconn.State = ConnectionState.Open Then mysqlconn.Close()

        Return Peso
    End Function

    ''' <summary>
    ''' Resets the insert and edit inputs, then calls NUOVORIEMPI and CaricaMagazzinoOnLine.
    ''' </summary>
    Private Sub AggiornaTutto()
        Label17.Text = "Q.tà : "
        ' Both labels are set before the reload calls, so any selection change raised during the
        ' reload exits the selection handler early.
        Label16.Text = "Q.tà : "

        TextBox1.Text = ""
        TextBoxNomeProdotto.Text = ""
        TextBox3.Text = ""


        ComboBoxCategoriaNome1.SelectedIndex = ComboBoxCategoriaNome1.SelectionStart
        ComboBox1.SelectedIndex = ComboBox1.SelectionStart
        ComboBox2.SelectedIndex = ComboBox2.SelectionStart
        NumericUpDown1.Value = 0
        NumericUpDown3.Value = 0
        NumericUpDownKg.Value = 0

        TextBox2.Text = ""
        NumericUpDown2.Value = 0
        NUOVORIEMPI()
        CaricaMagazzinoOnLine()
    End Sub


End Class
