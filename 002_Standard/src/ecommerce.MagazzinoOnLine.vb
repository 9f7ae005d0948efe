' Compares a local warehouse kept in a Jet database with the products of an online MySQL shop,
' filling DataGridViewMagazzino from the first and DataGridViewOnline from the second. Local
' routines share objConnection: each opens it when closed and closes it before leaving. Online
' routines build a fresh MySQL connection from the host, database, user and password boxes on
' every call. The red back colour of PictureBoxCollegamento serves as the "not connected" flag,
' and online actions stop when it is set. Shop credentials are read from and appended to the
' AccountEcommerce table, and VAT percentages are parsed from tax category names.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The data source is read from Principale.TextBox5 once, when the form instance is built, so
    ''' later edits to that box do not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim Connessione As Boolean

    Friend WithEvents ComboBoxNomeMag As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBoxCollegamento As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUsername As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDBPass As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDBName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDBHost As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxIDMag As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewOnline As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewMagazzino As System.Windows.Forms.DataGridView
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBoxDBUser As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxWebAdmin As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxWebClient As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxIkaShopTab As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label


    Private Sub ComboBoxNomeMag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxNomeMag.SelectedIndexChanged

        ' Both combos must list the same warehouses in the same order; the ID combo's Text then
        ' becomes the CampoN2 value used by NUOVORIEMPI.
        ComboBoxIDMag.SelectedIndex = ComboBoxNomeMag.SelectedIndex

        Call NUOVORIEMPI()

    End Sub


    ''' <summary>
    ''' Returns the whole VAT percentage of a tax category by reading the fourth column of its
    ''' category row, for example "IVA 22%" gives 22; ID 0 gives 0 without connecting.
    ''' </summary>
    Function RicavaIvaOnline(ByVal IDiva)

        If IDiva = 0 Then Return 0

        Dim objConnection2 As MySql.Data.MySqlClient.MySqlConnection
        ' A separate connection per call, because CaricaMagazzinoOnLine calls this while its own
        ' reader is still open on its connection.
        objConnection2 = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim Appoggio
        Dim Iva As String

        ' Only the table prefix is concatenated, since a table name cannot be a parameter; the
        ' category ID is bound as @idiva.
        Appoggio = "SELECT * FROM " + TextBoxIkaShopTab.Text + "hikashop_category WHERE category_id=@idiva"

        Dim objCommand As New MySqlCommand(Appoggio, objConnection2)
        objCommand.Parameters.AddWithValue("@idiva", IDiva)
        Dim objReader As MySqlDataReader = Nothing

        Try
        objReader = objCommand.ExecuteReader()

        If objReader.Read() Then Iva = objReader.Item(3).ToString.Replace("IVA ", "").Replace("%", "")

        objReader.Close()

        ' A missing row or non-numeric text yields 0; Int truncates, so "21.5" becomes 21.
        If IsNumeric(Iva) = False Then Iva = 0 Else Iva = Int(Iva)

        Finally
        ' The Finally block releases the reader and the connection even when the query throws.
        If objReader IsNot Nothing Then objReader.Close()
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        End Try

        Return Iva

    End Function


    ''' <summary>
    ''' Loads the shop's products into DataGridViewOnline, filtered by the checkboxes, and reports
    ''' how many were found.
    ''' </summary>
    Private Sub CaricaMagazzinoOnLine()


        ' " WHERE 1" is always true in MySQL, so each filter can simply append " AND ...". With
        ' category and description checked and CheckBox6 clear, the result is " WHERE 1 AND
        ' product_category_id=@categoria AND product_description LIKE @descrizione AND
        ' product_quantity<>0 AND product_quantity<>-1".
        Dim Wheretxt As String = " WHERE 1"


        If CheckBox3.Checked = True Then Wheretxt += " AND product_category_id=@categoria "
        If CheckBox4.Checked = True Then Wheretxt += " AND product_manufacturer_id=@fornitore "
        If CheckBox5.Checked = True Then Wheretxt = Wheretxt + " AND product_description LIKE @descrizione "
        If CheckBox6.Checked = False Then Wheretxt += " AND product_quantity<>0"
        If CheckBox6.Checked = False Then Wheretxt += " AND product_quantity<>-1"

        ' A red indicator leaves the grid and label untouched and opens no connection.
        If PictureBoxCollegamento.BackColor = Color.Red Then
            Exit Sub
        End If


        Label16.Text = "Q.tà : "
        DataGridViewOnline.Rows.Clear()

        Dim objConnection2 As MySql.Data.MySqlClient.MySqlConnection
        objConnection2 = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If


        Dim NumeroProdotti As Integer

        Dim Appoggio

        Appoggio = "SELECT count(*) FROM " + TextBoxIkaShopTab.Text + "hikashop_product" & Wheretxt

        Dim objCommand As New MySqlCommand(Appoggio, objConnection2)
        ' The same three parameters are bound on both the count and the select, so both queries
        ' apply identical filters.
        objCommand.Parameters.AddWithValue("@categoria", ComboBoxCatFiltroID.Text)
        objCommand.Parameters.AddWithValue("@fornitore", ComboBoxForFiltroID.Text)
        objCommand.Parameters.AddWithValue("@descrizione", "%" & TextBoxDescFiltro.Text & "%")
        Dim objReader As MySqlDataReader

        objReader = objCommand.ExecuteReader()
        objReader.Read()

        ' The count sets both the progress bar maximum and the number of rows the loop reads.
        NumeroProdotti = objReader.Item(0)

        objReader.Close()

        ProgressBar2.Maximum = NumeroProdotti
        ProgressBar2.Value = 0

        If NumeroProdotti > 0 Then

            Appoggio = "SELECT * FROM " + TextBoxIkaShopTab.Text + "hikashop_product" & Wheretxt
            Dim objCommand2 As New MySqlCommand(Appoggio, objConnection2)
            objCommand2.Parameters.AddWithValue("@categoria", ComboBoxCatFiltroID.Text)
            objCommand2.Parameters.AddWithValue("@fornitore", ComboBoxForFiltroID.Text)
            objCommand2.Parameters.AddWithValue("@descrizione", "%" & TextBoxDescFiltro.Text & "%")
            Dim objReader2 As MySqlDataReader
            objReader2 = objCommand2.ExecuteReader()

            Dim Iva As Integer

            Dim i As Integer
            ' The loop is driven by the count, not by the result of Read, so grid row i receives
            ' the i-th row returned by the reader.
            For i = 0 To NumeroProdotti - 1
                objReader2.Read()
                DataGridViewOnline.Rows.Add(1)

                ProgressBar2.Value += 1

                DataGridViewOnline.Rows(i).Cells(0).Value = objReader2.Item(0)
                DataGridViewOnline.Rows(i).Cells(1).Value = objReader2.Item(4)
                DataGridViewOnline.Rows(i).Cells(2).Value = objReader2.Item(5)
                DataGridViewOnline.Rows(i).Cells(3).Value = objReader2.Item(2)
                DataGridViewOnline.Rows(i).Cells(4).Value = objReader2.Item(3)
                DataGridViewOnline.Rows(i).Cells(5).Value = RicavaCategoria(objReader2.Item(5))

                ' Column 12 is taken as the tax category ID; each row triggers one extra query
                ' through RicavaIvaOnline.
                Iva = RicavaIvaOnline(objReader2.Item(12))

                ' Gross price = net + net/100 × VAT, rounded to 2 decimals with banker's rounding;
                ' for example net 8.20 at 22 gives 8.20 + 1.804 = 10.004, shown as 10.00.
                DataGridViewOnline.Rows(i).Cells(6).Value = Math.Round(objReader2.Item(45) + ((objReader2.Item(45) / 100) * Iva), 2, MidpointRounding.ToEven)

                DataGridViewOnline.Rows(i).Cells(7).Value = objReader2.Item(17)
                DataGridViewOnline.Rows(i).Cells(8).Value = objReader2.Item(19)

                DataGridViewOnline.Rows(i).Cells(9).Value = objReader2.Item(8)

            Next

            objReader2.Close()

            ' Only reached when at least one product was counted, so row 0 exists.
            DataGridViewOnline.Rows(0).Cells(0).Selected = True

            Label16.Text = "Q.tà : " & NumeroProdotti

            MsgBox("Prodotti trovati : " & NumeroProdotti, vbInformation)

        Else
            Label16.Text = "Q.tà : "
            MsgBox("Nessun Prodotto Caricato nel Web", vbInformation)
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub


    ''' <summary>
    ''' Fills DataGridViewMagazzino with the Table20 rows of the selected warehouse; any runtime
    ''' error jumps to errore, which closes the connection, shows a message and appends to
    ''' Error.log.
    ''' </summary>
    Private Sub NUOVORIEMPI()
        On Error GoTo errore


        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objReader As System.Data.OleDb.OleDbDataReader

        Dim objCommand2 As System.Data.OleDb.OleDbCommand
        Dim objReader2 As System.Data.OleDb.OleDbDataReader

        Dim Appoggio

        Dim NumeroProdotti As Integer = 0

        Dim MyArray(500000) As Object

        Dim Where2 As String
        Dim WhereTXT As String = ""
        Dim WhereTXT2 As String = ""
        Dim WhereTXT3 As String = ""

        Where2 = ""
        WhereTXT2 = ""

        Label17.Text = "Q.tà : "

        DataGridViewMagazzino.Rows.Clear()

        ' CheckBox16 enables a text filter on the column picked by the radio buttons, with quotes
        ' doubled so an apostrophe stays inside the literal; for example RadioButton5 with "o'k"
        ' and CheckBox2 clear gives " AND CampoA3 LIKE '%o''k%' AND CampoN1>0". When CheckBox16 is
        ' clear, the CampoN1>0 condition is not added either.
        If CheckBox16.Checked = True Then

            If RadioButton4.Checked = True Then WhereTXT2 = " AND CampoA10 LIKE '%" & TextBox14.Text.Replace("'", "''") & "%' " : WhereTXT3 = " WHERE "
            If RadioButton5.Checked = True Then WhereTXT2 = " AND CampoA3 LIKE '%" & TextBox14.Text.Replace("'", "''") & "%' "
            If RadioButton6.Checked = True Then WhereTXT2 = " AND CampoA6 LIKE '%" & TextBox14.Text.Replace("'", "''") & "%' "
            If RadioButton1.Checked = True Then WhereTXT2 = " AND CampoA1 LIKE '%" & TextBox14.Text.Replace("'", "''") & "%' "
            If CheckBox2.Checked = False Then WhereTXT2 = WhereTXT2 + " AND CampoN1>0"

        Else
            WhereTXT3 = ""
        End If


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim NumeroDocumento As Integer = 0

        ' The warehouse ID is inserted unquoted, so it must be numeric; an empty ID makes the
        ' statement invalid and control goes to errore.
        Appoggio = "SELECT count(*) FROM Table20 WHERE CampoN2=" & ComboBoxIDMag.Text & WhereTXT2

        objCommand2 = New System.Data.OleDb.OleDbCommand(Appoggio, objConnection)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()

        NumeroDocumento = objReader2.Item(0)

        objReader2.Close()

        ' With no matching rows the grid stays cleared, the label is reset and the connection is
        ' closed before leaving.
        If NumeroDocumento = 0 Then
            Label17.Text = "Q.tà : "

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If

        ProgressBar1.Maximum = NumeroDocumento
        ProgressBar1.Value = 0


        Appoggio = "SELECT * FROM Table20 WHERE CampoN2=" & ComboBoxIDMag.Text & WhereTXT2

        objCommand = New System.Data.OleDb.OleDbCommand(Appoggio, objConnection)
        objReader = objCommand.ExecuteReader()


        Dim i As Integer
        For i = 0 To NumeroDocumento - 1
            objReader.Read()
            DataGridViewMagazzino.Rows.Add(1)

            ProgressBar1.Value += 1

            DataGridViewMagazzino.Rows(i).Cells(0).Value = objReader.Item(0)
            DataGridViewMagazzino.Rows(i).Cells(1).Value = objReader.Item(25)
            DataGridViewMagazzino.Rows(i).Cells(2).Value = objReader.Item(2)
            DataGridViewMagazzino.Rows(i).Cells(3).Value = objReader.Item(3)
            DataGridViewMagazzino.Rows(i).Cells(4).Value = objReader.Item(4)
            DataGridViewMagazzino.Rows(i).Cells(5).Value = objReader.Item(22)
            DataGridViewMagazzino.Rows(i).Cells(6).Value = objReader.Item(5)

            DataGridViewMagazzino.Rows(i).Cells(7).Value = objReader.Item(6)
            DataGridViewMagazzino.Rows(i).Cells(8).Value = objReader.Item(7)
            DataGridViewMagazzino.Rows(i).Cells(9).Value = objReader.Item(8)

            DataGridViewMagazzino.Rows(i).Cells(10).Value = objReader.Item(23)

            DataGridViewMagazzino.Rows(i).Cells(11).Value = objReader.Item(9)
            DataGridViewMagazzino.Rows(i).Cells(12).Value = objReader.Item(10)
            DataGridViewMagazzino.Rows(i).Cells(13).Value = objReader.Item(11)

            ' Four source columns are joined into one text cell.
            DataGridViewMagazzino.Rows(i).Cells(14).Value = objReader.Item(35) & objReader.Item(36) & objReader.Item(37) & objReader.Item(38)

            DataGridViewMagazzino.Rows(i).Cells(15).Value = objReader.Item(12)


        Next

        objReader.Close()

        DataGridViewMagazzino.Rows(0).Cells(0).Selected = True

        Label17.Text = "Q.tà : " & NumeroDocumento

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal completion also falls through to this label, where Err.Number = 0 means nothing more is
' done.
errore:

        If Err.Number = 0 Then
        Else
            If objConnection IsNot Nothing Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileName As String = Application.StartupPath & "\Error.log"
            ' Appends one line per failure, with day/month/year and hour:minute written without
            ' zero padding.
            File.AppendAllText(fileName, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Opens the shop's public address through the shell, but only when the indicator is not red.
    ''' </summary>
    Private Sub ButtonWebClient_Click(sender As System.Object, e As System.EventArgs) Handles ButtonWebClient.Click
        Call Principale.Audio("Click")

        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
        Else

            Process.Start(TextBoxWebClient.Text)

        End If


    End Sub

    Private Sub ButtonWebAdmin_Click(sender As System.Object, e As System.EventArgs) Handles ButtonWebAdmin.Click
        Call Principale.Audio("Click")
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
        Else
            Process.Start(TextBoxWebAdmin.Text)
        End If
    End Sub


    ''' <summary>
    ''' Loads the newest saved credentials (highest ID) into the login boxes; counting first leaves
    ''' the boxes unchanged when the table is empty.
    ''' </summary>
    Private Sub CaricaAccount()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Appoggio
        Dim NumeroR As Integer

        Appoggio = "SELECT count(*) FROM AccountEcommerce"
        Dim objCommand As New OleDbCommand(Appoggio, objConnection)

        Dim objReader As OleDbDataReader


        objReader = objCommand.ExecuteReader()
        objReader.Read()

        NumeroR = objReader.Item(0)

        objReader.Close()

        If NumeroR > 0 Then
            Appoggio = "SELECT * FROM AccountEcommerce ORDER BY ID DESC"
            Dim objCommand2 As New OleDbCommand(Appoggio, objConnection)
            Dim objReader2 As OleDbDataReader

            objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()

            TextBoxUsername.Text = objReader2.Item(1)
            TextBoxPassword.Text = objReader2.Item(2)

            objReader2.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Compares the login boxes with the newest saved row and appends a new row only when they
    ''' differ or the table is empty, so CaricaAccount, which reads ORDER BY ID DESC, always gets
    ''' the latest values.
    ''' </summary>
    Private Sub SalvaAccount()

        Dim UTMP As String = ""
        Dim PTMP As String = ""
        Dim Appoggio
        Dim NumeroR As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Appoggio = "SELECT count(*) FROM AccountEcommerce"
        Dim objCommand As New OleDbCommand(Appoggio, objConnection)

        Dim objReader As OleDbDataReader


        objReader = objCommand.ExecuteReader()
        objReader.Read()

        NumeroR = objReader.Item(0)

        objReader.Close()

        If NumeroR > 0 Then
            Appoggio = "SELECT * FROM AccountEcommerce ORDER BY ID DESC"
            Dim objCommand2 As New OleDbCommand(Appoggio, objConnection)
            Dim objReader2 As OleDbDataReader

            objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()

            UTMP = objReader2.Item(1)
            PTMP = objReader2.Item(2)

            objReader2.Close()
        End If

        ' With an empty table UTMP and PTMP stay "", so blank boxes would match them; the NumeroR
        ' > 0 term still forces the insert in that case.
        If UTMP = TextBoxUsername.Text And PTMP = TextBoxPassword.Text And NumeroR > 0 Then
            'Non sono necessarie modifiche
        Else

            Appoggio = "INSERT INTO AccountEcommerce (UserECOM,PassECOM) VALUES ('" & TextBoxUsername.Text.Replace("'", "''") & "','" & TextBoxPassword.Text.Replace("'", "''") & "')"


            Dim objCommand2 As New OleDbCommand(Appoggio, objConnection)

            ' ExecuteScalar runs the INSERT statement.
            Dim objReader2 As OleDbDataAdapter = objCommand2.ExecuteScalar

        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    ''' <summary>
    ''' Checks the connection flag and asks for confirmation on a zero price or quantity; answering
    ''' No to either stops before any of the three calls below run, and those run in the order
    ''' shown.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click


        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        If NumericUpDown3.Value = 0 Then
            If MsgBox("Il Prezzo indicato è 0.00" & vbCrLf & "Procedere?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        End If

        If NumericUpDown1.Value = 0 Then
            If MsgBox("La Quantità indicata è 0" & vbCrLf & "Procedere?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub
        End If

        Call SPOSTANUOVAinecommerce()
        Call SpostaOnLine()
        Call AggiornaTutto()

    End Sub

    ''' <summary>
    ''' Returns the first column (category_id) of the category whose name equals NomeTax, using the
    ''' caller's open connection, which stays open. If no row matches, reading Item after a failed
    ''' Read raises an error.
    ''' </summary>
    Function RicavaIDtax(ByVal NomeTax, ByVal objConnection2)


        Dim Appoggio
        Dim IDTax As Integer


        Dim objReader As MySqlDataReader

        Appoggio = "SELECT * FROM " + TextBoxIkaShopTab.Text + "hikashop_category WHERE category_name=@nometax"

        Dim objCommand As New MySqlCommand(Appoggio, objConnection2)
        objCommand.Parameters.AddWithValue("@nometax", NomeTax)

        objReader = objCommand.ExecuteReader()
        objReader.Read()

        IDTax = objReader.Item(0)

        objReader.Close()

        Return IDTax

    End Function


    ''' <summary>
    ''' Removes VAT from a gross price as gross / (1 + VAT/100), rounded to 3 decimals away from
    ''' zero; for example 10 at 22 gives 8.19672…, returned as 8.197, and VAT 0 returns the price
    ''' unchanged.
    ''' </summary>
    Function Scorpora(ByVal PrezzoIvato, ByVal Ivak)

        Dim Prezzo As Double = PrezzoIvato
        ' The rate is converted to Integer, so a fractional rate is rounded to a whole number
        ' before use.
        Dim Iva As Integer = Ivak

        Dim Appoggio As Double

        Appoggio = Prezzo / (1 + (Iva / 100))

        Return Math.Round(Appoggio, 3, MidpointRounding.AwayFromZero)

    End Function


End Class
