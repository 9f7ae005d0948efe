' Keeps stock quantities in step between a local OleDb database and an online store's MySQL
' product table, and fills the warehouse view when a product is picked. A click on Button2 checks
' its inputs, then SPOSTANUOVAdaecommerce moves the quantity between warehouse rows of Table20
' locally, and ScaricaOnLine takes the same quantity off the online product. Picking a row in
' DataGridViewMagazzino loads that product's details and rebuilds some column headers from
' TipologieMerce. The shared objConnection is opened just before each block of work and closed
' after it, so every method expects to find it either closed or reusable.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports System.IO
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports System.ServiceModel


Partial Public Class ecommerce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its caption is switched by the warehouse grid's selection handler to show whether the
    ''' product is already online.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Quantity moved by Button2; it must be at least 1 before any database is touched.
    ''' </summary>
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Product code matched against product_code online; Button2 refuses to run when it is empty.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Records a SPOSTAMENTO movement for the product in the warehouse grid's current row, then
    ''' writes an entry to the Operazioni log.
    ''' </summary>
    Private Sub SpostaLaMerce()
        ' Any failure jumps to GestioneErrore, skipping the remaining steps; a successful run also
        ' falls through that label, where Err.Number is 0.
        On Error GoTo GestioneErrore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataAdapter
        Dim sql As String
        Dim dadesso As Date = Date.Today()
        Dim CodBarStampa As String
        ' RicavaIDmerce turns the first cell of the current row into the Merce key used in the
        ' movement row.
        Dim idMerce As Object = RicavaIDmerce(DataGridViewMagazzino.CurrentRow.Cells(0).Value.ToString)
        Dim cmd1 As OleDbCommand
        Dim dr1 As OleDbDataAdapter

        ' The date is built as day/month/year with no zero padding, so day 5 of month 3 becomes
        ' '5/3/' followed by the year. OleDb binds the two ? marks by position, so Magazzino1
        ' takes the first added parameter and Magazzino2 the second.
        sql = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES(" & idMerce & ",'" & dadesso.Date.Day & "/" & dadesso.Date.Month & "/" & dadesso.Date.Year & "','SPOSTAMENTO','" & NumericUpDown1.Value * 1 & "',?,?)"
        cmd = New OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Magazzino1", CInt(ComboBoxIDMag.Text))
        cmd.Parameters.AddWithValue("@Magazzino2", CInt(TextBoxIDmagazzino.Text))
        dr = cmd.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The Utente column comes from the Principale form's TextBox6; its quotes are doubled
        ' below because it is spliced into the SQL text.
        CodBarStampa = Principale.TextBox6.Text

        CodBarStampa = CodBarStampa.Replace("'", "''")
        ' The log text names the product (grid column 2), the quantity, the date and the source
        ' warehouse from ComboBoxNomeMag. Single quotes are doubled in each text piece so the
        ' literal stays intact.
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Movimento SPOSTAMENTO merce: " & DataGridViewMagazzino.Item(2, DataGridViewMagazzino.CurrentRow.Index).Value.ToString.Replace("'", "''") & "  Q.tà " & NumericUpDown1.Value & "  Data " & dadesso.Date & " Magazzino: " + ComboBoxNomeMag.Text.Replace("'", "''") + " a Magazzino: ecommerce','" & CodBarStampa & "')"
        cmd1 = New OleDbCommand(sql, objConnection)
        dr1 = cmd1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

GestioneErrore:
        ' Shows a message and appends one line to Error.log in the application folder, holding the
        ' error number, Erl, the form name and the description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString() + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Stringa As String
            Dim nomefile As String
            Stringa = Application.StartupPath
            nomefile = Stringa + "\Error.log"
            System.IO.File.AppendAllText(nomefile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + Err.Number.ToString() + " Line:" + Err.Erl.ToString() + " in Form " + Me.Name.ToString() + " - Descrizione Tecnica: " + Err.Description + ControlChars.CrLf)
        End If
    End Sub


    ''' <summary>
    ''' Order matters here: the local move runs first, and the online stock is reduced only if that
    ''' step reports True. The grids are then refreshed with AggiornaTutto.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        ' A red PictureBoxCollegamento is used as the sign that the online link is down.
        If PictureBoxCollegamento.BackColor = Color.Red Then
            MsgBox("La Connessione non è attiva!", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        If TextBox2.Text = "" Then
            MsgBox("Nessun prodotto selezionato!", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        If NumericUpDown2.Value < 1 Then
            MsgBox("Quantità non valida!", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        If SPOSTANUOVAdaecommerce() = False Then Exit Sub
        ScaricaOnLine()
        AggiornaTutto()
    End Sub

    ''' <summary>
    ''' Subtracts NumericUpDown2 from the online product whose code is in TextBox2. For example, a
    ''' stored quantity of 10 and a value of 3 leave 7.
    ''' </summary>
    Private Sub ScaricaOnLine()
        ' The connection string is assembled from the four settings boxes, and a 5-second connect
        ' timeout limits how long an unreachable host can stall the form.
        Dim conn As MySqlConnection = New MySqlConnection("Data Source=" & TextBoxDBHost.Text & ";Database=" & TextBoxDBName.Text & ";User=" & TextBoxDBUser.Text & ";Password=" & TextBoxDBPass.Text & ";Connect Timeout=5;")
        Try
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataAdapter
        ' The table name is the prefix in TextBoxIkaShopTab plus hikashop_product, with backticks
        ' doubled so the prefix stays inside the quoted identifier. The quantity and code go in as
        ' named MySQL parameters.
        Dim sql As Object = "UPDATE `" & TextBoxIkaShopTab.Text.Replace("`", "``") & "hikashop_product` SET product_quantity=product_quantity-@quantita WHERE product_code=@codice"

        cmd = New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@quantita", NumericUpDown2.Value)
        cmd.Parameters.AddWithValue("@codice", TextBox2.Text)
        dr = cmd.ExecuteScalar
        Finally
        ' The connection is closed whether or not the update failed. Any exception still leaves
        ' this method, so the confirmation below is shown only after a successful update.
        If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        MsgBox("Quantità rimossa.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' This only acts when ControlloNuovoProdotto returns False. The source warehouse is
    ''' TextBoxIDmagazzino and the destination is ComboBoxIDMag. False means the new product could
    ''' not be made, so nothing is moved.
    ''' </summary>
    Private Function SPOSTANUOVAdaecommerce() As Boolean
        ' Nothing ends the move with False; any value other than False skips the local move but
        ' still returns True, so Button2 goes on to update the online store.
        Dim Nuovo As Object = ControlloNuovoProdotto()
        If Nuovo Is Nothing Then Return False
        If Nuovo = False Then
            ' The product key comes from the barcode in column 2 of the online grid's current row;
            ' it is matched against Table20.CODICE below.
            Dim idtab20 As Integer = RicavaIDtab20(DataGridViewOnline.CurrentRow.Cells(2).Value)
            Dim prezzovendita As Double = DataGridViewOnline.CurrentRow.Cells(1).Value
            'Aggiorno quantità OnWeb se c'è online
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' First step: the quantity is taken off the source row, which is found by CODICE and
            ' by CampoN2 equal to TextBoxIDmagazzino.
            Dim sql As String = "UPDATE Table20 SET CampoN1=CampoN1-" & NumericUpDown2.Value & ""
            Dim cmd, cmd2 As OleDbCommand
            Dim dr1 As OleDbDataReader
            Dim dr2, dr3 As OleDbDataAdapter

            sql += " WHERE CODICE='" & idtab20 & "' AND CampoN2=?"
            cmd = New OleDbCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("@CampoN2", CInt(TextBoxIDmagazzino.Text))
            dr2 = cmd.ExecuteScalar

            ' The source row is read after the decrement, and its descriptive columns are copied
            ' to the destination. Read's result is not checked, so the indexed reads further down
            ' need the source row to exist.
            sql = "SELECT * FROM Table20 WHERE CampoN2=? AND CODICE='" & idtab20 & "'"
            cmd = New OleDbCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("@CampoN2", CInt(TextBoxIDmagazzino.Text))
            dr1 = cmd.ExecuteReader
            dr1.Read()
            Dim dr4 As OleDbDataReader
            Dim NProdotti As Integer
            Dim cmd3 As OleDbCommand

            ' Counts the rows for this product that already sit in the destination warehouse,
            ' ComboBoxIDMag; this count decides between update and insert.
            sql = "SELECT Count(*) FROM Table20 WHERE CampoN2=? AND CODICE='" & idtab20 & "'"
            cmd3 = New OleDbCommand(sql, objConnection)
            cmd3.Parameters.AddWithValue("@CampoN2", CInt(ComboBoxIDMag.Text))
            dr4 = cmd3.ExecuteReader
            dr4.Read()

            NProdotti = dr4(0)
            dr4.Close()
            If NProdotti > 0 Then
                sql = "SELECT * FROM Table20 WHERE CampoN2=? AND CODICE='" & idtab20 & "'"
                cmd2 = New OleDbCommand(sql, objConnection)
                cmd2.Parameters.AddWithValue("@CampoN2", CInt(ComboBoxIDMag.Text))
                Dim dr5 As OleDbDataReader
                dr5 = cmd2.ExecuteReader
                dr5.Read()
                ' Update path: the destination row gets the source's CODICE, CampoA1-11, CampoV1-2
                ' and Note1-4, read from ordinals 1-12, 22-23 and 35-38, and its CampoN1 grows by
                ' the moved quantity. For example, source 10 and destination 5 with a quantity of
                ' 3 end as 7 and 8.
                sql = "UPDATE Table20 SET CODICE='" + dr1(1).ToString.Replace("'", "''") + "',"
                sql += "CampoA1='" + dr1(2).ToString.Replace("'", "''") + "',CampoA2='" + dr1(3).ToString.Replace("'", "''") + "',"
                sql += "CampoA3='" + dr1(4).ToString.Replace("'", "''") + "',CampoA4='" + dr1(5).ToString.Replace("'", "''") + "',"
                sql += "CampoA5='" + dr1(6).ToString.Replace("'", "''") + "',CampoA6='" + dr1(7).ToString.Replace("'", "''") + "',"
                sql += "CampoA7='" + dr1(8).ToString.Replace("'", "''") + "',CampoA8='" + dr1(9).ToString.Replace("'", "''") + "',"
                sql += "CampoA9='" + dr1(10).ToString.Replace("'", "''") + "',CampoA10='" + dr1(11).ToString.Replace("'", "''") + "',"
                sql += "CampoA11='" + dr1(12).ToString.Replace("'", "''") + "',"
                sql += "CampoV1='" + dr1(22).ToString.Replace("'", "''") + "',CampoV2='" + dr1(23).ToString.Replace("'", "''") + "',"
                sql += "Note1='" + dr1(35).ToString.Replace("'", "''") + "',Note2='" + dr1(36).ToString.Replace("'", "''") + "',"
                sql += "Note3='" + dr1(37).ToString.Replace("'", "''") + "',Note4='" + dr1(38).ToString.Replace("'", "''") + "',"
                sql += "CampoN1=CampoN1+'" & NumericUpDown2.Value & "',CampoN2=?"
                sql += " WHERE CODICE='" & idtab20 & "' AND CampoN2=?"
                cmd2 = New OleDbCommand(sql, objConnection)
                ' Two positional parameters fill the two ? marks in order: the new CampoN2 value
                ' and the CampoN2 filter. Both take ComboBoxIDMag.
                cmd2.Parameters.AddWithValue("@CampoN2", CInt(ComboBoxIDMag.Text))
                cmd2.Parameters.AddWithValue("@CampoN2Filtro", CInt(ComboBoxIDMag.Text))
                dr3 = cmd2.ExecuteScalar
                dr5.Close()
            Else
                ' Insert path: a new destination row copies the same source columns. Its CampoN1
                ' is the moved quantity, and the single ? sets CampoN2 to ComboBoxIDMag.
                sql = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                sql = sql + "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                sql = sql + "CampoV1,CampoV2,"
                sql = sql + "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
                sql += "'" + dr1(1).ToString.Replace("'", "''") + "','" + dr1(2).ToString.Replace("'", "''") + "','" + dr1(3).ToString.Replace("'", "''") + "','" + dr1(4).ToString.Replace("'", "''") + "','" + dr1(5).ToString.Replace("'", "''") + "','" + dr1(6).ToString.Replace("'", "''") + "','" + dr1(7).ToString.Replace("'", "''") + "','" + dr1(8).ToString.Replace("'", "''") + "','" + dr1(9).ToString.Replace("'", "''") + "','" + dr1(10).ToString.Replace("'", "''") + "','" + dr1(11).ToString.Replace("'", "''") + "','" + dr1(12).ToString.Replace("'", "''") + "',"
                sql += "'" + dr1(22).ToString.Replace("'", "''") + "','" + dr1(23).ToString.Replace("'", "''") + "',"
                sql += "'" + dr1(35).ToString.Replace("'", "''") + "','" + dr1(36).ToString.Replace("'", "''") + "','" + dr1(37).ToString.Replace("'", "''") + "','" + dr1(38).ToString.Replace("'", "''") + "','" & NumericUpDown2.Value & "',?"
                sql += ")"

                Dim cmd4 As OleDbCommand
                Dim dr31 As OleDbDataAdapter
                cmd4 = New OleDbCommand(sql, objConnection)
                cmd4.Parameters.AddWithValue("@CampoN2", CInt(ComboBoxIDMag.Text))
                dr31 = cmd4.ExecuteScalar
            End If
            ' The source reader stays open through the destination commands because its values are
            ' used to build them. It is closed only once both paths are done.
            dr1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' SpostaLaMerce2 runs only after the local rows have been changed and objConnection
            ' has been closed.
            SpostaLaMerce2()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns the Merce.ID for a barcode, or 0 if any step throws, including when no row matches
    ''' and dr(0) is read with no current row. With no declared return type, the Integer reaches
    ''' callers as Object.
    ''' </summary>
    Function RicavaIDtab20(ByVal BarCode As String)
        Dim AR As Integer = 0
        Try
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim cmd As OleDbCommand
            Dim dr As OleDbDataReader
            Dim sql As Object = "SELECT ID FROM Merce WHERE CODBAR=?"

            cmd = New OleDbCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("@CodBar", BarCode)
            dr = cmd.ExecuteReader
            dr.Read()
            AR = dr(0)
            dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Catch ex As Exception
            ' Closing here on failure keeps objConnection closed for the next caller, which opens
            ' it only when it finds it closed.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
        Return AR
    End Function

    Private Sub DataGridViewMagazzino_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewMagazzino.CellContentClick

    End Sub

    ''' <summary>
    ''' Loads the chosen warehouse product into the edit controls. Nothing is loaded while Label17
    ''' still shows the bare "Q.tà : " caption.
    ''' </summary>
    Private Sub DataGridViewMagazzino_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewMagazzino.SelectionChanged
        'Carica le descrizioni
        If Label17.Text = "Q.tà : " Then Exit Sub

        TextBox1.Text = DataGridViewMagazzino.Item(2, DataGridViewMagazzino.CurrentRow.Index).Value
        TextBoxNomeProdotto.Text = DataGridViewMagazzino.Item(4, DataGridViewMagazzino.CurrentRow.Index).Value

        ' The value is reset before the new maximum is set, then raised to that maximum, so the
        ' proposed quantity is the full stock in column 1. For example, 12 in stock sets both to
        ' 12.
        NumericUpDown1.Value = 0
        NumericUpDown1.Maximum = DataGridViewMagazzino.Item(1, DataGridViewMagazzino.CurrentRow.Index).Value
        NumericUpDown1.Value = NumericUpDown1.Maximum
        NumericUpDown3.Value = DataGridViewMagazzino.Item(10, DataGridViewMagazzino.CurrentRow.Index).Value
        ComboBox1.Text = RicavaIvaMateriale(TextBox1.Text)

        ' A product already online takes its description and category from the lookup helpers and
        ' offers "Aggiungi Quantità". Otherwise they come from grid columns 14 and 13, and the
        ' button offers "Sposta in ecommerce".
        If PresenzaOnline(TextBox1.Text) = True Then
            TextBox3.Text = RicavaDescrizione(TextBox1.Text)
            ComboBoxCategoriaNome1.Text = RicavaCategoria(TextBox1.Text)
            Button1.Text = "Aggiungi Quantità"
        Else
            If CheckBox1.Checked = True Then
                ' With CheckBox1 ticked, the stored Merce description goes first and the grid's
                ' text follows on a new line.
                TextBox3.Text = RicavaDescrizioneDaMerce(TextBox1.Text) & vbCrLf & DataGridViewMagazzino.Item(14, DataGridViewMagazzino.CurrentRow.Index).Value
            Else
                TextBox3.Text = DataGridViewMagazzino.Item(14, DataGridViewMagazzino.CurrentRow.Index).Value
            End If
            ComboBoxCategoriaNome1.Text = DataGridViewMagazzino.Item(13, DataGridViewMagazzino.CurrentRow.Index).Value
            Button1.Text = "Sposta in ecommerce"
        End If
        ImpostaTestoColonne()
        MsgBox("Prodotto selezionato", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Rebuilds the headers of grid columns 6, 7, 11 and 12 from columns 2 to 5 of TipologieMerce.
    ''' It uses its own Jet connection to the file path in Principale.TextBox5, which is disposed in
    ''' the Finally block.
    ''' </summary>
    Private Sub ImpostaTestoColonne()
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim objConnection0 As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        Try
        If objConnection0.State = ConnectionState.Closed Then objConnection0.Open()
        Dim sql As Object
        sql = "SELECT Count(*) FROM TipologieMerce"
        cmd = New OleDbCommand(sql, objConnection0)
        dr = cmd.ExecuteReader
        dr.Read()
        ' With a count of 0 the headers are left unchanged.
        Dim Campi As Integer = dr(0)
        dr.Close()
        If Campi > 0 Then
            ' A VB array declared with upper bound Campi has Campi+1 slots; only slots 0 to
            ' Campi-1 are filled.
            Dim arpc(Campi) As String
            Dim arpc1(Campi) As String
            Dim arpc2(Campi) As String
            Dim arpc3(Campi) As String
            sql = "SELECT * FROM TipologieMerce"
            cmd = New OleDbCommand(sql, objConnection0)
            dr = cmd.ExecuteReader
            ' Reads exactly as many rows as the earlier count returned, one value per column into
            ' each array.
            For i = 0 To Campi - 1
                dr.Read()
                arpc(i) = dr(2)
                arpc1(i) = dr(3)
                arpc2(i) = dr(4)
                arpc3(i) = dr(5)
            Next
            dr.Close()
            DataGridViewMagazzino.Columns(6).HeaderText = ""
            For i = 0 To Campi - 1
                ' Distinct values are joined with "/", so "Taglia", "Colore", "Taglia" give
                ' "Taglia/Colore" once the trailing slash is trimmed. Contains matches substrings,
                ' so a value found inside one already added, such as "XL" after "XXL", is also
                ' left out.
                If DataGridViewMagazzino.Columns(6).HeaderText.Contains(arpc(i)) = False Then DataGridViewMagazzino.Columns(6).HeaderText += arpc(i) & "/"
            Next
            DataGridViewMagazzino.Columns(6).HeaderText = DataGridViewMagazzino.Columns(6).HeaderText.ToString.TrimEnd("/"c)
            DataGridViewMagazzino.Columns(7).HeaderText = ""
            For i = 0 To Campi - 1
                If DataGridViewMagazzino.Columns(7).HeaderText.Contains(arpc1(i)) = False Then DataGridViewMagazzino.Columns(7).HeaderText += arpc1(i) & "/"
            Next
            DataGridViewMagazzino.Columns(7).HeaderText = DataGridViewMagazzino.Columns(7).HeaderText.ToString.TrimEnd("/"c)
            DataGridViewMagazzino.Columns(11).HeaderText = ""
            For i = 0 To Campi - 1
                If DataGridViewMagazzino.Columns(11).HeaderText.Contains(arpc2(i)) = False Then DataGridViewMagazzino.Columns(11).HeaderText += arpc2(i) & "/"
            Next
            DataGridViewMagazzino.Columns(11).HeaderText = DataGridViewMagazzino.Columns(11).HeaderText.ToString.TrimEnd("/"c)
            DataGridViewMagazzino.Columns(12).HeaderText = ""
            For i = 0 To Campi - 1
                If DataGridViewMagazzino.Columns(12).HeaderText.Contains(arpc3(i)) = False Then DataGridViewMagazzino.Columns(12).HeaderText += arpc3(i) & "/"
            Next
            DataGridViewMagazzino.Columns(12).HeaderText = DataGridViewMagazzino.Columns(12).HeaderText.ToString.TrimEnd("/"c)
        End If
        Finally
            objConnection0.Dispose()
        End Try
    End Sub
End Class
