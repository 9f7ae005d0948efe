' Lets the user search the Merce table for goods, turn a selected item into a flyer offer, and
' save, edit or delete offers in OfferteVolantini; each offer holds a title, three product blocks
' (title, code, three text lines, price), an image path and notes. Every routine shares one
' OleDbConnection, opening it if closed and closing it before returning, so no routine relies on
' it staying open between calls. DataGridView1 shows search results and DataGridView2 the saved
' offers, which are reloaded on Shown and after each save, edit or delete. Loading from either
' grid calls clearOfferta first; TextBox86 then holds the loaded offer's ID, and Button15 edits
' only when it is not empty.
Imports System.Data.OleDb
Imports System.IO

Public Class GestioneOfferte
    ''' <summary>
    ''' The connection string is built once, when the form is constructed, from the text in
    ''' Principale.TextBox5 at that moment, so later changes to that box do not reach this instance.
    ''' The Jet 4.0 provider opens an Access database file.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The grid must be empty because RiempiElencoMerce writes each result into row index _i,
        ' counting from zero.
        DataGridView1.Rows.Clear()
        RiempiElencoMerce()
    End Sub
    ''' <summary>
    ''' Runs two queries with the same filter: a COUNT that sizes the loop, then the row query. The
    ''' filter is a substring match on Campo1: typing "ab" gives Like '%ab%', and an empty TextBox1
    ''' gives '%%', which matches every row whose Campo1 is not null. Doubling apostrophes keeps a
    ''' typed quote inside the SQL literal.
    ''' </summary>
    Private Sub RiempiElencoMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim sSQL As String = ""
        Dim count As Integer
        sSQL = "SELECT count(*) FROM Merce WHERE Campo1 Like '%" & TextBox1.Text.Replace("'", "''") & "%'"
        objCommand = New OleDbCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' The Object from the reader is converted implicitly to Integer, so the file depends on
        ' Option Strict being off.
        count = objReader(0)
        objReader.Close()
        If count > 0 Then
            sSQL = "SELECT ID,CodBar,Campo1 FROM Merce WHERE Campo1 Like '%" & TextBox1.Text.Replace("'", "''") & "%'"
            objCommand = New OleDbCommand(sSQL, objConnection)
            objReader = objCommand.ExecuteReader()
            ' Assumes the second query returns at least count rows; if it returns fewer, Read
            ' finds no current row and the column reads throw. With count 3, rows 0, 1 and 2 are
            ' added and filled.
            For _i = 0 To count - 1
                ' Rows.Add(1) appends one empty row, which lines up with index _i only because the
                ' grid was cleared beforehand.
                DataGridView1.Rows.Add(1)
                objReader.Read()
                ' Columns 0, 1 and 2 receive ID, CodBar and Campo1; Anteprima1 and Inserisci later
                ' read the ID from column 0, CodBar from column 1 and Campo1 from column 2.
                DataGridView1.Rows(_i).Cells(0).Value = objReader(0).ToString
                DataGridView1.Rows(_i).Cells(1).Value = objReader(1).ToString
                DataGridView1.Rows(_i).Cells(2).Value = objReader(2).ToString
            Next
            objReader.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub GestioneOfferte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' SalvaNuovaOfferta and ModificaOfferta copy offer images into this folder, so it must
        ' exist first. CreateDirectory also creates the Img folder if it is missing.
        If Not Directory.Exists(Principale.PercorsoDati & "\Img\Volantini") Then
            Directory.CreateDirectory(Principale.PercorsoDati & "\Img\Volantini")
        End If

    End Sub
    ''' <summary>
    ''' Uses the same count-then-read pattern as RiempiElencoMerce, but over every offer. Column 0
    ''' of DataGridView2 is the offer ID, which Inseriscidalista and the right-click delete use as
    ''' their key.
    ''' </summary>
    Private Sub RiempiListaOfferte()
        DataGridView2.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim com As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim sSQL As String = ""
        Dim ID As Integer
        Dim Descrrizione As String
        Dim count As Integer
        sSQL = "SELECT count(*) FROM OfferteVolantini"
        com = sSQL
        objCommand = New OleDbCommand(com, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        count = objReader(0)
        objReader.Close()
        If count > 0 Then
            sSQL = "SELECT * FROM OfferteVolantini"
            com = sSQL
            Dim p As String
            objCommand = New OleDbCommand(com, objConnection)
            objReader = objCommand.ExecuteReader()
            For _i = 0 To count - 1
                objReader.Read()
                ID = objReader(0)
                Descrrizione = objReader(1).ToString
                p = objReader(2).ToString
                DataGridView2.Rows.Add(1)

                ' The raw field values are stored here, not strings as in DataGridView1.
                DataGridView2.Item(0, _i).Value = objReader(0)
                DataGridView2.Item(1, _i).Value = objReader(1)
                DataGridView2.Item(2, _i).Value = objReader(2)


            Next
            objReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    Private Sub GestioneOfferte_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        RiempiListaOfferte()


    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Anteprima1()

    End Sub
    ''' <summary>
    ''' Shows a preview of the selected item's image in PictureBox11, using the path stored in
    ''' Merce.Immagine. Any failure, such as no current row, a null or missing path, or an
    ''' unreadable file, falls through to the ArcImg placeholder image.
    ''' </summary>
    Private Sub Anteprima1()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try

            ' The ID is concatenated without quotes, so the value in grid column 0 must be
            ' numeric.
            Dim sSQL = "SELECT Immagine FROM Merce WHERE ID=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
            Dim objCommand As OleDbCommand
            Dim objReader As OleDbDataReader


            objCommand = New OleDbCommand(sSQL, objConnection)
            objReader = objCommand.ExecuteReader()

            objReader.Read()
            PictureBox11.Load(objReader(0).ToString)
            objReader.Close()

        Catch ex As Exception
            PictureBox11.Image = ArcImg.PictureBoxNoFoto.Image
        End Try


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Inserisci()
    End Sub
    ''' <summary>
    ''' Fills the offer form from the selected search row, using the same item for all three blocks.
    ''' Campo1 (column 2) goes to the main title and to Titolo1, Titolo2 and Titolo3 (TextBox7, 25,
    ''' 31). CodBar (column 1) goes to Codice1, Codice2 and Codice3 (TextBox15, 24, 30). An empty
    ''' TextBox86 marks the form as a new offer.
    ''' </summary>
    Private Sub Inserisci()
        If DataGridView1.Rows.Count > 0 Then
            clearOfferta()
            TextBox86.Text = ""
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Try

                Dim sSQL = ""
                Dim objCommand As OleDbCommand
                Dim objReader As OleDbDataReader


                sSQL = "SELECT Immagine FROM Merce WHERE ID=" & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value


                objCommand = New OleDbCommand(sSQL, objConnection)


                objReader = objCommand.ExecuteReader()

                objReader.Read()
                PictureBox1.Load(objReader(0).ToString)
                ' Runs only if PictureBox1.Load succeeded; on failure TextBox76 stays empty from
                ' clearOfferta, so no image path is saved.
                TextBox76.Text = objReader(0).ToString
                objReader.Close()

            Catch ex As Exception
                PictureBox1.Image = ArcImg.PictureBoxNoFoto.Image
            End Try


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' These values come from the grid, not from the database, so reading them after the
            ' connection closes is fine.
            TextBox6.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            TextBox7.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            TextBox25.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            TextBox31.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value

            TextBox15.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
            TextBox24.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
            TextBox30.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value

        End If

    End Sub
    ''' <summary>
    ''' Loads a saved offer into the form by ID. Fields are read by position, and the positions
    ''' follow the INSERT column list in SalvaNuovaOfferta shifted by one, with position 0 as ID: 2
    ''' is Titolo, 3 to 8 are block 1, 9 to 14 block 2, 15 to 20 block 3, 21 imgO and 22 noteO.
    ''' Changing the table's column order breaks this mapping.
    ''' </summary>
    Private Sub Inseriscidalista()
        If DataGridView2.Rows.Count > 0 Then
            clearOfferta()
            TextBox86.Text = DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim objCommand As OleDbCommand
            Dim objReader As OleDbDataReader
            Dim sSQL As String
            sSQL = "SELECT * FROM OfferteVolantini WHERE ID=" & TextBox86.Text
            Dim com As String = sSQL
            objCommand = New OleDbCommand(com, objConnection)
            objReader = objCommand.ExecuteReader()
            ' If the ID no longer exists, Read returns False and the form stays as clearOfferta
            ' left it, apart from TextBox86.
            If objReader.Read() Then
            Try
                ' The path is kept in TextBox76 before Load is tried, so it survives even when the
                ' preview fails.
                TextBox76.Text = objReader(21).ToString
                PictureBox1.Load(objReader(21).ToString)
            Catch ex As Exception
                PictureBox1.Image = PictureBox11.InitialImage
            End Try
            TextBox87.Text = objReader(22).ToString
            TextBox6.Text = objReader(2).ToString
            TextBox7.Text = objReader(3).ToString
            TextBox15.Text = objReader(4).ToString
            TextBox16.Text = objReader(5).ToString
            TextBox17.Text = objReader(6).ToString
            TextBox18.Text = objReader(7).ToString
            TextBox19.Text = objReader(8).ToString
            TextBox20.Text = objReader(14).ToString
            TextBox21.Text = objReader(13).ToString
            TextBox22.Text = objReader(12).ToString
            TextBox23.Text = objReader(11).ToString
            TextBox24.Text = objReader(10).ToString
            TextBox25.Text = objReader(9).ToString
            TextBox26.Text = objReader(20).ToString
            TextBox31.Text = objReader(15).ToString
            TextBox30.Text = objReader(16).ToString
            TextBox29.Text = objReader(17).ToString
            TextBox28.Text = objReader(18).ToString
            TextBox27.Text = objReader(19).ToString
            End If


            objReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Resets every offer field. The three price boxes (TextBox19, 20, 26) get "0,00", written with
    ''' a comma decimal, and the rest are emptied, so a saved offer always carries a price text.
    ''' </summary>
    Private Sub clearOfferta()
        TextBox86.Text = ""
        TextBox76.Text = ""
        TextBox87.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox15.Text = ""

        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = "0,00"
        TextBox20.Text = "0,00"
        TextBox21.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""
        TextBox24.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = "0,00"
        TextBox31.Text = ""
        TextBox30.Text = ""
        TextBox29.Text = ""
        TextBox28.Text = ""
        TextBox27.Text = ""


    End Sub

    ''' <summary>
    ''' The list is reloaded after saving so the new offer appears with its ID.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SalvaNuovaOfferta()
        RiempiListaOfferte()
    End Sub
    Private Sub SalvaNuovaOfferta()

        Try
            ' The picture's file name is kept under Img\Volantini. An empty path fails here.
            ' File.Copy does not overwrite, so it fails if the file already exists, including when
            ' the path already points into Volantini. Every failure is swallowed and the original
            ' path is stored unchanged.
            Dim _Filename = System.IO.Path.Combine(Principale.PercorsoDati, "Img", "Volantini", System.IO.Path.GetFileName(TextBox76.Text))
            IO.File.Copy(TextBox76.Text, _Filename)
            TextBox76.Text = _Filename
        Catch ex As Exception

        End Try


        ' The connection opens only after the image step, so a copy failure cannot leave it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim com As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim sSQL As String = ""
        Dim count As Integer
        sSQL = "SELECT count(*) FROM OfferteVolantini"
        com = sSQL
        objCommand = New OleDbCommand(com, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        count = objReader(0)
        objReader.Close()

        Dim Codice As String = ""

        ' CodiceOfferta comes from MAX(ID), not from earlier codes. An empty table gives "10001";
        ' if MAX(ID) is 7, the code is 10000 + 8 = "10008". The COUNT check comes first because
        ' MAX over an empty table returns null, which the Integer conversion would reject.
        If count = 0 Then
            Codice = 10001.ToString
        Else
            sSQL = "SELECT MAX(ID) FROM OfferteVolantini"
            com = sSQL
            Dim objCommand2 As OleDbCommand
            Dim objReader2 As OleDbDataReader

            objCommand2 = New OleDbCommand(com, objConnection)
            objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()
            Dim d As Integer = objReader2(0)
            objReader2.Close()
            Codice = (10000 + (d + 1)).ToString

        End If

        Dim objCommand1 As OleDbCommand
        Dim objAdapter1 As OleDbDataAdapter
        ' Every value, prices included, is sent as a quoted text literal with its apostrophes
        ' doubled. Block 2 reads its boxes in descending order (TextBox25 to 20) and block 3
        ' likewise (TextBox31 to 26), matching the reverse mapping in Inseriscidalista.
        Dim sql As Object = "INSERT INTO OfferteVolantini (CodiceOfferta,Titolo,"
        sql = sql & "Titolo1,Codice1,riga11,riga12,riga13,prezz1,"
        sql = sql & "Titolo2,Codice2,riga21,riga22,riga23,prezz2,"
        sql = sql & "Titolo3,Codice3,riga31,riga32,riga33,prezz3,"
        sql = sql & "imgO,noteO)"
        sql = sql & " VALUES "
        sql = sql & "('" & Codice & "','" & TextBox6.Text.Replace("'", "''") & "',"
        sql = sql & "'" & TextBox7.Text.Replace("'", "''") & "','" & TextBox15.Text.Replace("'", "''") & "','" & TextBox16.Text.Replace("'", "''") & "','" & TextBox17.Text.Replace("'", "''") & "','" & TextBox18.Text.Replace("'", "''") & "','" & TextBox19.Text.Replace("'", "''") & "',"
        sql = sql & "'" & TextBox25.Text.Replace("'", "''") & "','" & TextBox24.Text.Replace("'", "''") & "','" & TextBox23.Text.Replace("'", "''") & "','" & TextBox22.Text.Replace("'", "''") & "','" & TextBox21.Text.Replace("'", "''") & "','" & TextBox20.Text.Replace("'", "''") & "',"
        sql = sql & "'" & TextBox31.Text.Replace("'", "''") & "','" & TextBox30.Text.Replace("'", "''") & "','" & TextBox29.Text.Replace("'", "''") & "','" & TextBox28.Text.Replace("'", "''") & "','" & TextBox27.Text.Replace("'", "''") & "','" & TextBox26.Text.Replace("'", "''") & "',"
        sql = sql & "'" & TextBox76.Text.Replace("'", "''") & "','" & TextBox87.Text.Replace("'", "''") & "')"

        objCommand1 = New OleDbCommand(sql, objConnection)

        ' ExecuteScalar runs the INSERT; with no result set there is nothing to return.
        objAdapter1 = objCommand1.ExecuteScalar()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Offerta Salvata", vbInformation)
        ' Clearing empties TextBox86, so the next Button15 click does nothing until an offer is
        ' loaded again.
        clearOfferta()


    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Inseriscidalista()
    End Sub

    ''' <summary>
    ''' The delete acts on CurrentRow, not on e.RowIndex, so the deleted offer is the row that was
    ''' current when the right button went down. The confirmation shows column 2 of that row.
    ''' </summary>
    Private Sub DataGridView2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView2.Rows.Count > 0 Then
            If MsgBox("Eliminare definitivamente l'offerta selezionata? " & vbCrLf & "Descrizione: " & DataGridView2.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim objCommand As OleDbCommand
                Dim objAdapter As OleDbDataAdapter
                ' The ID is concatenated unquoted, so it must be numeric.
                Dim sql As Object = "DELETE FROM OfferteVolantini WHERE ID =" & DataGridView2.CurrentRow.Cells(0).Value
                objCommand = New OleDbCommand(sql, objConnection)

                objAdapter = objCommand.ExecuteScalar()


                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                RiempiListaOfferte()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Editing requires an ID in TextBox86, which only Inseriscidalista sets.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If TextBox86.Text <> "" Then
            ModificaOfferta()
            RiempiListaOfferte()
        End If
    End Sub
    ''' <summary>
    ''' Copies the image into Img\Volantini exactly as SalvaNuovaOfferta does, then rewrites every
    ''' field of the offer whose ID is in TextBox86. CodiceOfferta is left unchanged.
    ''' </summary>
    Private Sub ModificaOfferta()
        Try
            Dim _Filename = System.IO.Path.Combine(Principale.PercorsoDati, "Img", "Volantini", System.IO.Path.GetFileName(TextBox76.Text))
            IO.File.Copy(TextBox76.Text, _Filename)
            TextBox76.Text = _Filename
        Catch ex As Exception

        End Try


        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim IdOfferta As String = TextBox86.Text
        Dim sql As Object = "UPDATE OfferteVolantini SET Titolo='" & TextBox6.Text.Replace("'", "''") & "',"
        sql = sql & "Titolo1='" & TextBox7.Text.Replace("'", "''") & "',Codice1='" & TextBox15.Text.Replace("'", "''") & "',riga11='" & TextBox16.Text.Replace("'", "''") & "',riga12='" & TextBox17.Text.Replace("'", "''") & "',riga13='" & TextBox18.Text.Replace("'", "''") & "',prezz1='" & TextBox19.Text.Replace("'", "''") & "',"
        sql = sql & "Titolo2='" & TextBox25.Text.Replace("'", "''") & "',Codice2='" & TextBox24.Text.Replace("'", "''") & "',riga21='" & TextBox23.Text.Replace("'", "''") & "',riga22='" & TextBox22.Text.Replace("'", "''") & "',riga23='" & TextBox21.Text.Replace("'", "''") & "',prezz2='" & TextBox20.Text.Replace("'", "''") & "',"
        sql = sql & "Titolo3='" & TextBox31.Text.Replace("'", "''") & "',Codice3='" & TextBox30.Text.Replace("'", "''") & "',riga31='" & TextBox29.Text.Replace("'", "''") & "',riga32='" & TextBox28.Text.Replace("'", "''") & "',riga33='" & TextBox27.Text.Replace("'", "''") & "',prezz3='" & TextBox26.Text.Replace("'", "''") & "',"
        ' IdOfferta comes from TextBox86 as text and is appended unquoted, so it must hold a
        ' numeric ID.
        sql = sql & "imgO='" & TextBox76.Text.Replace("'", "''") & "',noteO='" & TextBox87.Text.Replace("'", "''") & "' WHERE ID=" & IdOfferta

        objCommand = New OleDbCommand(sql, objConnection)
        objAdapter = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Offerta Modificata", vbInformation)
        clearOfferta()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Inserisci()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        CaricaImg()
    End Sub
    ''' <summary>
    ''' Lets the user pick any file as the offer image. The chosen path is put in TextBox76 even if
    ''' the preview fails, and it is copied into Img\Volantini only when the offer is saved or
    ''' edited.
    ''' </summary>
    Private Sub CaricaImg()

        OpenFileDialog1.Filter = "File (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox76.Text = OpenFileDialog1.FileName
            Try
                PictureBox1.Load(TextBox76.Text)


            Catch ex As Exception
                ' On failure the picture box returns to its InitialImage, but TextBox76 keeps the
                ' chosen path.
                PictureBox1.Image = PictureBox1.InitialImage
            End Try
        End If
        OpenFileDialog1.Dispose()
    End Sub
End Class
