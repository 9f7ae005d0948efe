' Shows fidelity cards and the points stored on a chosen card. When the form is shown, it fills
' three fixed choice lists and two paired lists of card codes and holder names. The paired lists
' come from reading every card on the first connection and looking up each holder through a second
' connection, because the first is still holding the open card reader. Typing a code and pressing
' Enter counts the cards with that code. On a single match, caricadatifidelity puts the card row
' into the point boxes, calls totali, then reads the holder's name for the group title and
' Label23. Both connections use a string built from Principale's text boxes when the form is
' created, and each routine that opens them closes them again.
Partial Public Class zTessereFidelity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The address, database, user and password are read from Principale only once, when the form
    ''' is created, so editing them there later does not change this form's connections.
    ''' </summary>
    Private objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' This is a separate connection with the same string, so lookups in Anagrafica can run while a
    ''' reader is still open on objConnection.
    ''' </summary>
    Private objConnectionbis As New MySql.Data.MySqlClient.MySqlConnection(objConnection.ConnectionString)
    ''' <summary>
    ''' Set by caricadatifidelity to the typed code with each single quote doubled. The queries
    ''' themselves pass the raw text as a parameter.
    ''' </summary>
    Private NUMEROCARTA As String
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Fills ComboBox4 with card codes and ComboBox5 with the matching "Cognome Nome", item by
    ''' item, so index i of one list belongs to index i of the other.
    ''' </summary>
    Private Sub riempiTESSERE()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objDataReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim righe As Integer
        Dim i As Integer
        Dim sql As String
        Dim riga As Integer = 0
        ComboBox4.Items.Clear()
        ComboBox5.Items.Clear()
        ' The empty Then branch means an already open connection is reused, and only a closed one
        ' is opened.
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM TessereFidelity"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        righe = objDataReader(0)
        objDataReader.Close()
        ' With no cards at all, both lists are disabled rather than left empty and usable.
        If righe > 0 Then
            sql = "SELECT Codice,IDCliente FROM TessereFidelity"
            Dim objCommandbis As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            Dim objDataReadertris As MySql.Data.MySqlClient.MySqlDataReader = objCommandbis.ExecuteReader
            Try
            ' Reads exactly as many rows as the earlier count returned, one Read per pass.
            For i = 0 To righe - 1
                objDataReadertris.Read()
                ' The holder check runs on the second connection, which is opened and closed
                ' around each query.
                If Not objConnectionbis.State = ConnectionState.Closed Then
                Else
                    objConnectionbis.Open()
                End If
                sql = "SELECT count(*) FROM Anagrafica WHERE ID=@id"
                Dim objCommand1 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnectionbis)
                objCommand1.Parameters.AddWithValue("@id", objDataReadertris(1))
                Dim objDataReader1 As MySql.Data.MySqlClient.MySqlDataReader = objCommand1.ExecuteReader
                objDataReader1.Read()
                riga = objDataReader1(0)
                objDataReader1.Close()
                If Not objConnectionbis.State = ConnectionState.Open Then
                Else
                    objConnectionbis.Close()
                End If
                ' A card whose IDCliente has no Anagrafica row goes into neither list. For
                ' example, with 3 cards and one orphan, each list gets 2 items and Label22 shows
                ' 2.
                If riga > 0 Then
                    ComboBox4.Items.Add(objDataReadertris(0).ToString())

                    '-----------------------------------------------------------------------------------------
                    If Not objConnectionbis.State = ConnectionState.Closed Then
                    Else
                        objConnectionbis.Open()
                    End If
                    sql = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=@id"
                    Dim objCommand0 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnectionbis)
                    objCommand0.Parameters.AddWithValue("@id", objDataReadertris(1))
                    Dim objDataReader0 As MySql.Data.MySqlClient.MySqlDataReader = objCommand0.ExecuteReader
                    objDataReader0.Read()
                    ComboBox5.Items.Add(objDataReader0(0).ToString() & " " & objDataReader0(1).ToString())
                    objDataReader0.Close()
                    If Not objConnectionbis.State = ConnectionState.Open Then
                    Else
                        objConnectionbis.Close()
                    End If
                    '-----------------------------------------------------------------------------------------
                End If
            Next i
            Finally
                ' Runs even if a lookup throws, so the card reader and both connections are left
                ' closed.
                objDataReadertris.Close()
                If objConnectionbis.State = ConnectionState.Open Then
                    objConnectionbis.Close()
                End If
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            ComboBox4.Enabled = False
            ComboBox5.Enabled = False
        End If
        '----------------------------------------------------------------------------------------------
        Label22.Text = ComboBox5.Items.Count
        ' Matters on the no-cards path, where the connection was opened for the count but the
        ' Finally block never ran.
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fixed options. SelectedIndex 0 makes the list start on its first entry, and riempiTIPOLOGIA
    ''' and riempiOPERAZIONI follow the same pattern.
    ''' </summary>
    Private Sub riempiRIFERIMENTO()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("PRODOTTI")
        ComboBox1.Items.Add("SERVIZI")
        ComboBox1.Items.Add("BONUS")
        ComboBox1.Items.Add("SPECIAL")
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub riempiTIPOLOGIA()
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("GOLD")
        ComboBox2.Items.Add("SILVER")
        ComboBox2.Items.Add("IVORY")
        ComboBox2.Items.Add("STAR")
        ComboBox2.SelectedIndex = 0
    End Sub

    Private Sub riempiOPERAZIONI()
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("AUMENTA")
        ComboBox3.Items.Add("SCALA")
        ComboBox3.Items.Add("SCARICA")
        ComboBox3.SelectedIndex = 0
    End Sub

    ' The lists filled once the form is on screen, as TessereFidelity fills them.
    Private Sub zTessereFidelity_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        riempiRIFERIMENTO()
        riempiTIPOLOGIA()
        riempiOPERAZIONI()
        riempiTESSERE()
        ' Clears the holder name until a card is loaded.
        Label23.Text = ""
    End Sub

    ' A card code typed (or read by the scanner) and Enter: the card is loaded when exactly one
    ' card has it, as in TessereFidelity.
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits, Enter (13), Backspace (8) and comma (44) reach the box, and every other key
        ' is swallowed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 13 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 13 Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand("SELECT count(*) FROM TessereFidelity WHERE CODICE=@codice", objConnection)
            objCommand.Parameters.AddWithValue("@codice", TextBox1.Text)
            ' A code that matches no card, or more than one, hides GroupBox1 instead of loading
            ' anything.
            If objCommand.ExecuteScalar() = 1 Then
                caricadatifidelity()
                ' Clears the text of the two lists so they do not show another card while this one
                ' is loaded.
                ComboBox4.Text = ""
                ComboBox5.Text = ""
            Else
                GroupBox1.Visible = False
            End If
            ' caricadatifidelity already closes the connection in its Finally block, so the state
            ' is checked before closing.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Carica la tessera TextBox1.Text: punti nelle caselle, totali e titolare (come TessereFidelity).
    ''' </summary>
    Private Sub caricadatifidelity()
        NUMEROCARTA = TextBox1.Text.Replace("'", "''")
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String, objCommand As MySql.Data.MySqlClient.MySqlCommand, objReader As MySql.Data.MySqlClient.MySqlDataReader
        strSQL = "SELECT * FROM TessereFidelity WHERE CODICE=@codice"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@codice", TextBox1.Text)
        Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Try
            objReader = objCommand.ExecuteReader
            objReader.Read()
            Dim cliente As Integer, DataEmissione As Date
            ' Columns are read by position: 2 is the client ID, 3 is the issue date, and 4 to 13
            ' are the ten point counts, which go to TextBox2 to TextBox8 and TextBox10 to
            ' TextBox12.
            cliente = objReader.Item(2)
            DataEmissione = objReader.Item(3)
            ' A null point count shows as 0, the column's default.
            TextBox2.Text = Val(objReader.Item(4).ToString)
            TextBox3.Text = Val(objReader.Item(5).ToString)
            TextBox4.Text = Val(objReader.Item(6).ToString)
            TextBox5.Text = Val(objReader.Item(7).ToString)
            TextBox6.Text = Val(objReader.Item(8).ToString)
            TextBox7.Text = Val(objReader.Item(9).ToString)
            TextBox8.Text = Val(objReader.Item(10).ToString)
            TextBox10.Text = Val(objReader.Item(11).ToString)
            TextBox11.Text = Val(objReader.Item(12).ToString)
            TextBox12.Text = Val(objReader.Item(13).ToString)
            ' totali is called once all ten boxes hold the new card's points.
            totali()
            ' The reader must be closed before the holder query, because objConnection cannot run
            ' a second command while a reader is open on it.
            objReader.Close()

            strSQL = "SELECT Cognome,Nome FROM Anagrafica WHERE ID=@id"
            Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@id", cliente)
            objReader2 = objCommand2.ExecuteReader
            objReader2.Read()
            ' The holder name is written both into the group title and into Label23.
            GroupBox1.Text = "Tessera di " & objReader2.Item(0).ToString & " " & objReader2.Item(1).ToString
            Label23.Text = objReader2.Item(0).ToString & " " & objReader2.Item(1).ToString
            objReader2.Close()
            ' The group is made visible last, so it appears only after the card and holder have
            ' both been read.
            GroupBox1.Visible = True
        Finally
            ' If an exception stops the reads midway, any reader still open is closed here.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader2 IsNot Nothing AndAlso Not objReader2.IsClosed Then objReader2.Close()
            ' Leaves the connection closed, so the next caller's Closed check opens it afresh.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub
End Class
