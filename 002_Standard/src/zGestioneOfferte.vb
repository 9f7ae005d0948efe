' Manages promotional flyer offers stored in the OfferteVolantini table. Each offer has a title,
' three product blocks (title, code, three text lines and a price), an image path and a note.
' Goods from the Merce table are filtered by their Campo1 text into DataGridView1, and one of them
' can prefill a new offer. Saved offers are listed in DataGridView2; double-clicking one loads all
' its fields into the form's text boxes. Saving, modifying and right-click deleting write to the
' database and then refill the list, with every query going through the one objConnection field.
Imports MySql.Data.MySqlClient
Public Class zGestioneOfferte

    ''' <summary>
    ''' Built once, when the form is constructed, from the address, database, user and password
    ''' boxes on Principale as they read at that moment. Later edits to those boxes do not reach
    ''' this connection. Each routine opens it if it is closed and closes it at its end.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" + Principale.TextBoxiIndirizzo.Text + _
                                             ";Database=" + Principale.TextBoxiDatabase.Text + _
                                             ";User=" + Principale.TextBoxiUser.Text + _
                                             ";Password=" + Principale.TextBoxiPassword.Text + _
                                             ";Connect Timeout=30;")

    ''' <summary>
    ''' The grid is cleared first because RiempiElencoMerce appends rows and then writes them by
    ''' index starting at 0.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        DataGridView1.Rows.Clear()
        Call RiempiElencoMerce()
    End Sub

    ''' <summary>
    ''' Works in two passes. A count query sizes the loop, then a second query with the same filter
    ''' returns ID, CodBar and Campo1 into grid columns 0, 1 and 2.
    ''' </summary>
    Private Sub RiempiElencoMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim Totale As Integer

        Dim sSql = ""
        sSql = "SELECT count(*) FROM Merce WHERE Campo1 Like @filtro"
        myCommand = New MySqlCommand(sSql, objConnection)
        ' The % on both sides makes this a contains match. An empty TextBox1 gives "%%", which
        ' matches every row whose Campo1 is not NULL.
        myCommand.Parameters.AddWithValue("@filtro", "%" + TextBox1.Text + "%")
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        ' count(*) always yields exactly one row, so the Read result needs no check. The value
        ' reaches the Integer by implicit conversion.
        Totale = myReader(0)
        myReader.Close()

        ' With zero matches the second query is skipped and the grid stays empty.
        If Totale > 0 Then
            sSql = "SELECT ID,CodBar,Campo1 FROM Merce WHERE Campo1 Like @filtro"
            Dim myCommand1 = New MySqlCommand(sSql, objConnection)
            myCommand1.Parameters.AddWithValue("@filtro", "%" + TextBox1.Text + "%")
            Dim myReader1 As MySqlDataReader
            myReader1 = myCommand1.ExecuteReader()
            ' The loop runs Totale times, taking the first query's count as the number of rows the
            ' second query returns.
            For r As Integer = 0 To Totale - 1
                ' Rows.Add(1) appends one blank row. It becomes index r because the grid started
                ' empty.
                DataGridView1.Rows.Add(1)
                myReader1.Read()
                DataGridView1.Rows(r).Cells(0).Value = myReader1(0).ToString()
                DataGridView1.Rows(r).Cells(1).Value = myReader1(1).ToString()
                DataGridView1.Rows(r).Cells(2).Value = myReader1(2).ToString()
            Next
            myReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates the folder that SalvaNuovaOfferta and ModificaOfferta copy chosen images into, so
    ''' File.Copy has an existing target directory.
    ''' </summary>
    Private Sub zGestioneOfferte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.Directory.Exists(Principale.PercorsoDati + "\Img\Volantini") = False Then
            IO.Directory.CreateDirectory(Principale.PercorsoDati + "\Img\Volantini")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView2 from every OfferteVolantini row with the same count-then-read
    ''' pattern. Result columns 0, 1 and 2 go to grid columns 0 to 2. It runs on Shown and again
    ''' after each save, modify or delete.
    ''' </summary>
    Private Sub RiempiListaOfferte()
        DataGridView2.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim Totale As Integer
        Dim IDOfferta As Integer
        Dim CodiceOfferta As String

        Dim sSql = "SELECT count(*) FROM OfferteVolantini"
        myCommand = New MySqlCommand(sSql, objConnection)
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        Totale = myReader(0)
        myReader.Close()

        If Totale > 0 Then
            Dim Titolo As String
            sSql = "SELECT * FROM OfferteVolantini"
            Dim myCommand1 = New MySqlCommand(sSql, objConnection)
            Dim myReader1 As MySqlDataReader
            myReader1 = myCommand1.ExecuteReader()
            For r As Integer = 0 To Totale - 1
                myReader1.Read()
                IDOfferta = myReader1(0)
                CodiceOfferta = myReader1(1).ToString()
                Titolo = myReader1(2).ToString()
                DataGridView2.Rows.Add(1)
                ' Grid column 0 holds the record ID, which Inseriscidalista and the right-click
                ' delete read back as the key. Column 2 is the text shown in the delete prompt.
                DataGridView2(0, r).Value = myReader1(0)
                DataGridView2(1, r).Value = myReader1(1)
                DataGridView2(2, r).Value = myReader1(2)
            Next
            myReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Load has already run by now, so the image folder exists before the list is filled.
    ''' </summary>
    Private Sub zGestioneOfferte_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call RiempiListaOfferte()
    End Sub

    ''' <summary>
    ''' A single click only previews the good's image in PictureBox11. Double-clicking goes on to
    ''' fill the offer form through Inserisci.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.CurrentRow IsNot Nothing Then
            Call Anteprima1()
        End If
    End Sub

    ''' <summary>
    ''' Looks up Immagine for the Merce row whose ID is in column 0 of the current grid row, and
    ''' loads that path or URL into PictureBox11. If no row matches, Read returns False and reading
    ''' the column throws inside the Try, so the preview shows InitialImage, as it does for an empty
    ''' or unreadable path.
    ''' </summary>
    Private Sub Anteprima1()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql = "SELECT Immagine FROM Merce WHERE ID=@id"
        Dim myCommand = New MySqlCommand(sSql, objConnection)
        myCommand.Parameters.AddWithValue("@id", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
        Dim myReader = myCommand.ExecuteReader()
        myReader.Read()
        Try
            PictureBox11.Load(myReader(0).ToString())
        Catch ex As Exception
            PictureBox11.Image = PictureBox11.InitialImage
        End Try

        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call Inserisci()
    End Sub
    ''' <summary>
    ''' Starts a new offer from the selected good. It clears the form, loads the good's image into
    ''' PictureBox1, and copies the good's text into the title and code boxes. TextBox86 ends up
    ''' empty, so Button15_Click will not run ModificaOfferta and the form can only be saved as a
    ''' new offer.
    ''' </summary>
    Private Sub Inserisci()
        If DataGridView1.Rows.Count > 0 Then
            Call clearOfferta()
            TextBox86.Text = ""
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Try
                Dim sSql As String = ""
                Dim myCommand As MySqlCommand
                Dim myReader As MySqlDataReader
                sSql = "SELECT Immagine FROM Merce WHERE ID=@id"
                myCommand = New MySqlCommand(sSql, objConnection)
                myCommand.Parameters.AddWithValue("@id", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
                myReader = myCommand.ExecuteReader()
                ' The Read result is not checked. With no matching row, the column read throws and
                ' the Catch shows InitialImage.
                myReader.Read()
                ' TextBox76 is set only after the image loads. If Load throws, TextBox76 stays
                ' empty, as clearOfferta left it.
                PictureBox1.Load(myReader(0).ToString())
                TextBox76.Text = myReader(0).ToString()
                myReader.Close()
            Catch ex As Exception
                PictureBox1.Image = PictureBox1.InitialImage
            End Try
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Titolo (TextBox6), Titolo1 (TextBox7), Titolo2 (TextBox25) and Titolo3 (TextBox31)
            ' all start from the good's Campo1 in grid column 2. This matches how
            ' SalvaNuovaOfferta maps those boxes.
            TextBox6.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            TextBox7.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            TextBox25.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            TextBox31.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
            ' Codice1 (TextBox15), Codice2 (TextBox24) and Codice3 (TextBox30) all start from the
            ' good's CodBar in grid column 1.
            TextBox15.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
            TextBox24.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
            TextBox30.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        End If
    End Sub

    ''' <summary>
    ''' Loads the offer selected in DataGridView2 so it can be edited. Each index of the SELECT *
    ''' row goes to the box that the INSERT and UPDATE read that column from. For example, index 9
    ''' goes to TextBox25, saved as Titolo2, and index 14 to TextBox20, saved as prezz2. Index 21 is
    ''' the image path and 22 the note.
    ''' </summary>
    Private Sub Inseriscidalista()
        If DataGridView2.Rows.Count > 0 Then
            Call clearOfferta()
            ' Set after clearOfferta, which empties TextBox86. A non-empty TextBox86 is what lets
            ' Button15 run ModificaOfferta, which uses it as the WHERE key.
            TextBox86.Text = DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim sSql As String = "SELECT * FROM OfferteVolantini WHERE ID=@id"
            Dim myCommand As MySqlCommand
            Dim myReader As MySqlDataReader
            myCommand = New MySqlCommand(sSql, objConnection)
            myCommand.Parameters.AddWithValue("@id", TextBox86.Text)
            myReader = myCommand.ExecuteReader()
            ' If no row has that ID, the form stays cleared except for TextBox86.
            If myReader.Read() Then
            ' TextBox76 is set before Load here. So the stored path stays in the form even when
            ' the picture cannot be shown, unlike in Inserisci.
            Try
                TextBox76.Text = myReader(21).ToString()
                PictureBox1.Load(myReader(21).ToString())
            Catch ex As Exception
                PictureBox1.Image = PictureBox11.InitialImage
            End Try
            TextBox87.Text = myReader(22).ToString()
            TextBox6.Text = myReader(2).ToString()
            TextBox7.Text = myReader(3).ToString()
            TextBox15.Text = myReader(4).ToString()
            TextBox16.Text = myReader(5).ToString()
            TextBox17.Text = myReader(6).ToString()
            TextBox18.Text = myReader(7).ToString()
            TextBox19.Text = myReader(8).ToString()
            TextBox20.Text = myReader(14).ToString()
            TextBox21.Text = myReader(13).ToString()
            TextBox22.Text = myReader(12).ToString()
            TextBox23.Text = myReader(11).ToString()
            TextBox24.Text = myReader(10).ToString()
            TextBox25.Text = myReader(9).ToString()
            TextBox26.Text = myReader(20).ToString()
            TextBox31.Text = myReader(15).ToString()
            TextBox30.Text = myReader(16).ToString()
            TextBox29.Text = myReader(17).ToString()
            TextBox28.Text = myReader(18).ToString()
            TextBox27.Text = myReader(19).ToString()
            End If
            myReader.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Prices reset to "0,00", the same text the designer sets. Both pictures are left as they
    ''' are.
    ''' </summary>
    Private Sub clearOfferta()
        ' Emptying TextBox86 drops the edit key, so Button15 does nothing until an offer is loaded
        ' again.
        TextBox86.Text = ""
        TextBox76.Text = ""
        TextBox87.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        ' TextBox19, TextBox20 and TextBox26 are the three prices that the save and update pass
        ' through CDbl. CDbl throws on an empty string, and these defaults keep those boxes
        ' non-empty after a clear.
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
    ''' The refill runs after SalvaNuovaOfferta has closed the connection, and it opens the
    ''' connection again on its own.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Call SalvaNuovaOfferta()
        Call RiempiListaOfferte()
    End Sub

    ''' <summary>
    ''' Copies the chosen image under the data folder, works out the next CodiceOfferta, and inserts
    ''' a new OfferteVolantini row from the form boxes. It then clears the form. ID is not in the
    ''' column list.
    ''' </summary>
    Private Sub SalvaNuovaOfferta()
        Dim nuovaLocazione As String
        Try
            ' The picture's file name is kept under Img\Volantini.
            nuovaLocazione = System.IO.Path.Combine(Principale.PercorsoDati, "Img", "Volantini", System.IO.Path.GetFileName(TextBox76.Text))
            ' File.Copy does not overwrite. The copy also throws on an empty box. In every such case the empty Catch keeps the original
            ' path in TextBox76, and that path is what gets stored.
            System.IO.File.Copy(TextBox76.Text, nuovaLocazione)
            TextBox76.Text = nuovaLocazione
        Catch ex As Exception

        End Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Totale As Integer
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim sSql As Object

        sSql = "SELECT count(*) FROM OfferteVolantini"
        myCommand = New MySqlCommand(sSql, objConnection)
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        Totale = myReader(0)
        myReader.Close()
        Dim CodiceOfferta = ""
        ' An empty table starts codes at 10001. Otherwise the code is 10000 plus one more than the
        ' highest ID: with MAX(ID) = 7, the new code is 10000 + 8 = 10008. Existing CodiceOfferta
        ' values are not read.
        If Totale = 0 Then
            CodiceOfferta = 10001.ToString()
        Else
            Dim ultimo As Integer
            sSql = "SELECT MAX(ID) FROM OfferteVolantini"
            Dim myCommand1 As MySqlCommand
            Dim myReader1 As MySqlDataReader
            myCommand1 = New MySqlCommand(sSql, objConnection)
            myReader1 = myCommand1.ExecuteReader()
            myReader1.Read()
            ultimo = myReader1(0)
            myReader1.Close()
            CodiceOfferta = (10000 + (ultimo + 1)).ToString()
        End If

        ' The VALUES list pairs with the column list by position, 22 entries each, so both must
        ' keep the same order. The AddWithValue calls bind by name and can come in any order.
        sSql = "INSERT INTO OfferteVolantini (CodiceOfferta,Titolo,"
        sSql &= "Titolo1,Codice1,riga11,riga12,riga13,prezz1,"
        sSql &= "Titolo2,Codice2,riga21,riga22,riga23,prezz2,"
        sSql &= "Titolo3,Codice3,riga31,riga32,riga33,prezz3,"
        sSql &= "imgO,noteO)"
        sSql &= " VALUES "
        sSql &= "(@CodiceOfferta,@Titolo,"
        sSql &= "@Titolo1,@Codice1,@riga11,@riga12,@riga13,@prezz1,"
        sSql &= "@Titolo2,@Codice2,@riga21,@riga22,@riga23,@prezz2,"
        sSql &= "@Titolo3,@Codice3,@riga31,@riga32,@riga33,@prezz3,"
        sSql &= "@imgO,@noteO)"

        Dim myCommand1r = New MySqlCommand(sSql, objConnection)
        myCommand1r.Parameters.AddWithValue("@CodiceOfferta", CodiceOfferta)
        ' Block one reads TextBox7, TextBox15 to TextBox19. Block two reads TextBox25 down to
        ' TextBox20, and block three reads TextBox31 down to TextBox27 with TextBox26 as its
        ' price. This is the same map Inseriscidalista fills.
        myCommand1r.Parameters.AddWithValue("@Titolo", TextBox6.Text)
        myCommand1r.Parameters.AddWithValue("@Titolo1", TextBox7.Text)
        myCommand1r.Parameters.AddWithValue("@Codice1", TextBox15.Text)
        myCommand1r.Parameters.AddWithValue("@riga11", TextBox16.Text)
        myCommand1r.Parameters.AddWithValue("@riga12", TextBox17.Text)
        myCommand1r.Parameters.AddWithValue("@riga13", TextBox18.Text)
        ' CDbl parses with the current culture, so the "0,00" left by clearOfferta parses where
        ' the comma is the decimal separator. A non-numeric price throws here, and the INSERT does
        ' not run.
        myCommand1r.Parameters.AddWithValue("@prezz1", CDbl(TextBox19.Text))
        myCommand1r.Parameters.AddWithValue("@Titolo2", TextBox25.Text)
        myCommand1r.Parameters.AddWithValue("@Codice2", TextBox24.Text)
        myCommand1r.Parameters.AddWithValue("@riga21", TextBox23.Text)
        myCommand1r.Parameters.AddWithValue("@riga22", TextBox22.Text)
        myCommand1r.Parameters.AddWithValue("@riga23", TextBox21.Text)
        myCommand1r.Parameters.AddWithValue("@prezz2", CDbl(TextBox20.Text))
        myCommand1r.Parameters.AddWithValue("@Titolo3", TextBox31.Text)
        myCommand1r.Parameters.AddWithValue("@Codice3", TextBox30.Text)
        myCommand1r.Parameters.AddWithValue("@riga31", TextBox29.Text)
        myCommand1r.Parameters.AddWithValue("@riga32", TextBox28.Text)
        myCommand1r.Parameters.AddWithValue("@riga33", TextBox27.Text)
        myCommand1r.Parameters.AddWithValue("@prezz3", CDbl(TextBox26.Text))
        myCommand1r.Parameters.AddWithValue("@imgO", TextBox76.Text)
        myCommand1r.Parameters.AddWithValue("@noteO", TextBox87.Text)
        Dim myReader1r As MySqlDataAdapter
        ' The INSERT is run through ExecuteScalar only for its effect on the table.
        myReader1r = myCommand1r.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Offerta Salvata", MsgBoxStyle.Information)
        ' The form is cleared only after the INSERT succeeds. If any step above throws, the
        ' entered values remain in the boxes.
        clearOfferta()

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' Double-clicking an offer loads every stored field into the form for editing.
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Call Inseriscidalista()
    End Sub

    ''' <summary>
    ''' A right mouse press on the grid asks for confirmation, then deletes the current row by the
    ''' ID in grid column 0. The prompt shows column 2 as the description.
    ''' </summary>
    Private Sub DataGridView2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView2.Rows.Count > 0 Then
            ' Chr(13) and Chr(10) put the description on its own line in the message box.
            If (MsgBox("Eliminare definitivamente l'offerta selezionata? " + Chr(13) + Chr(10) + _
            "Descrizione: " & DataGridView2.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim sSql As Object
                Dim myCommand As MySqlCommand
                Dim myReader As MySqlDataAdapter
                sSql = "DELETE FROM OfferteVolantini WHERE ID =@id"
                myCommand = New MySqlCommand(sSql, objConnection)
                myCommand.Parameters.AddWithValue("@id", DataGridView2.CurrentRow.Cells(0).Value)
                myReader = myCommand.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' Refilling removes the deleted offer from the list.
                Call RiempiListaOfferte()
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox86 holds the ID of an offer loaded by Inseriscidalista. When it is empty, as after
    ''' Inserisci or a clear, the click does nothing.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If TextBox86.Text <> "" Then
            Call ModificaOfferta()
            Call RiempiListaOfferte()
        End If

    End Sub

    ''' <summary>
    ''' Updates the row whose ID is in TextBox86 with every form field, using the same box-to-column
    ''' map as SalvaNuovaOfferta. CodiceOfferta is not in the SET list, so the offer keeps its code.
    ''' </summary>
    Private Sub ModificaOfferta()
        Dim nuovaLocazione As String

        Try
            nuovaLocazione = System.IO.Path.Combine(Principale.PercorsoDati, "Img", "Volantini", System.IO.Path.GetFileName(TextBox76.Text))

            ' When a loaded offer's path already points into Img\Volantini, source and target are
            ' the same file. File.Copy then throws, and the Catch leaves the stored path
            ' unchanged.
            System.IO.File.Copy(TextBox76.Text, nuovaLocazione)
            TextBox76.Text = nuovaLocazione
        Catch ex As Exception

        End Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataAdapter

        Dim IDModifica As String = TextBox86.Text
        Dim sSql As Object
        sSql = "UPDATE OfferteVolantini SET Titolo=@Titolo,"
        sSql &= "Titolo1=@Titolo1,Codice1=@Codice1,riga11=@riga11,riga12=@riga12,riga13=@riga13,prezz1=@prezz1,"
        sSql &= "Titolo2=@Titolo2,Codice2=@Codice2,riga21=@riga21,riga22=@riga22,riga23=@riga23,prezz2=@prezz2,"
        sSql &= "Titolo3=@Titolo3,Codice3=@Codice3,riga31=@riga31,riga32=@riga32,riga33=@riga33,prezz3=@prezz3,"
        sSql &= "imgO=@imgO,noteO=@noteO WHERE ID=@ID"


        Dim myCommand1r = New MySqlCommand(sSql, objConnection)
        myCommand1r.Parameters.AddWithValue("@Titolo", TextBox6.Text)
        myCommand1r.Parameters.AddWithValue("@Titolo1", TextBox7.Text)
        myCommand1r.Parameters.AddWithValue("@Codice1", TextBox15.Text)
        myCommand1r.Parameters.AddWithValue("@riga11", TextBox16.Text)
        myCommand1r.Parameters.AddWithValue("@riga12", TextBox17.Text)
        myCommand1r.Parameters.AddWithValue("@riga13", TextBox18.Text)
        myCommand1r.Parameters.AddWithValue("@prezz1", CDbl(TextBox19.Text))
        myCommand1r.Parameters.AddWithValue("@Titolo2", TextBox25.Text)
        myCommand1r.Parameters.AddWithValue("@Codice2", TextBox24.Text)
        myCommand1r.Parameters.AddWithValue("@riga21", TextBox23.Text)
        myCommand1r.Parameters.AddWithValue("@riga22", TextBox22.Text)
        myCommand1r.Parameters.AddWithValue("@riga23", TextBox21.Text)
        myCommand1r.Parameters.AddWithValue("@prezz2", CDbl(TextBox20.Text))
        myCommand1r.Parameters.AddWithValue("@Titolo3", TextBox31.Text)
        myCommand1r.Parameters.AddWithValue("@Codice3", TextBox30.Text)
        myCommand1r.Parameters.AddWithValue("@riga31", TextBox29.Text)
        myCommand1r.Parameters.AddWithValue("@riga32", TextBox28.Text)
        myCommand1r.Parameters.AddWithValue("@riga33", TextBox27.Text)
        ' As in the INSERT, a price box that CDbl cannot parse throws here before the UPDATE runs.
        myCommand1r.Parameters.AddWithValue("@prezz3", CDbl(TextBox26.Text))
        myCommand1r.Parameters.AddWithValue("@imgO", TextBox76.Text)
        myCommand1r.Parameters.AddWithValue("@noteO", TextBox87.Text)
        myCommand1r.Parameters.AddWithValue("@ID", IDModifica)
        Dim myReader1r As MySqlDataAdapter
        myReader1r = myCommand1r.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Offerta Modificata", MsgBoxStyle.Information)
        ' Clearing empties TextBox86, so pressing Button15 again does nothing until another offer
        ' is loaded.
        clearOfferta()
    End Sub

    ''' <summary>
    ''' Double-clicking a good starts a new offer from it, including the image lookup.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Call Inserisci()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Call CaricaImg()
    End Sub

    ''' <summary>
    ''' Lets the user pick any file as the offer image. The path goes to TextBox76, which the save
    ''' and update copy under Img\Volantini and store as imgO. A file that is not an image still
    ''' sets TextBox76, while PictureBox1 shows InitialImage.
    ''' </summary>
    Private Sub CaricaImg()

        ' The filter admits every file type, so the chosen file is not limited to images.
        OpenFileDialog1.Filter = "File (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False

        ' After Cancel the image path is left as it is.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox76.Text = OpenFileDialog1.FileName

            Try
                PictureBox1.Load(TextBox76.Text)
            Catch ex As Exception
                PictureBox1.Image = PictureBox1.InitialImage
            End Try
        End If


        OpenFileDialog1.Dispose()

    End Sub
End Class
