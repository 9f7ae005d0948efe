' Provides a form for composing flyer offers and storing them in the OfferteVolantini table. Each
' offer has a title, three items (title, code, three text lines and a price each), an image path
' and a note. DataGridView1 lists products from Merce that match a text filter: clicking a row
' previews its image, and a double click or Button2 starts a new offer from that product.
' DataGridView2 lists saved offers and is refilled when the form is shown and after every save,
' update or delete. A double click loads an offer into the fields and puts its ID in TextBox86,
' which Button15 needs before it will update.
Imports MySql.Data.MySqlClient
Public Class zGestioneOfferte

    ''' <summary>
    ''' The connection string is built once, when the form is created, from the text boxes on
    ''' Principale, so later edits there do not affect this form. Every method opens the connection
    ''' only if it is closed and closes it at the end, so a call still works if an earlier one
    ''' stopped midway and left it open.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' RiempiElencoMerce writes rows by index starting at 0, so the grid must be empty first or
        ' old rows would be overwritten and the extra ones left behind.
        DataGridView1.Rows.Clear()
        RiempiElencoMerce()
    End Sub

    Private Sub RiempiElencoMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim intCount As Integer
        Dim strsql As String = ""

        ' The count is read first because the loop below adds exactly that many rows and calls
        ' Read once per row instead of looping until Read returns False.
        strsql = "SELECT count(*) FROM Merce WHERE Campo1 Like @filtro"
        objCommand = New MySqlCommand(strsql, objConnection)
        ' The filter is wrapped in % on both sides, so an empty TextBox1 becomes "%%" and matches
        ' every product whose Campo1 is not null.
        objCommand.Parameters.AddWithValue("@filtro", "%" & TextBox1.Text & "%")
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        intCount = objReader(0)
        objReader.Close()

        If intCount > 0 Then
            strsql = "SELECT ID,CodBar,Campo1 FROM Merce WHERE Campo1 Like @filtro"
            Dim objCommand2 As MySqlCommand
            Dim objReader2 As MySqlDataReader
            objCommand2 = New MySqlCommand(strsql, objConnection)
            objCommand2.Parameters.AddWithValue("@filtro", "%" & TextBox1.Text & "%")
            objReader2 = objCommand2.ExecuteReader()
            ' Each pass adds one row and fills cells 0 to 2 with ID, CodBar and Campo1. Later code
            ' relies on cell 0 holding the Merce ID and on cells 1 and 2 holding the code and
            ' description.
            For i As Integer = 0 To intCount - 1
                DataGridView1.Rows.Add(1)
                objReader2.Read()
                DataGridView1.Rows(i).Cells(0).Value = objReader2(0).ToString
                DataGridView1.Rows(i).Cells(1).Value = objReader2(1).ToString
                DataGridView1.Rows(i).Cells(2).Value = objReader2(2).ToString
            Next
            objReader2.Close()
        End If

        ' The connection is closed after each fill, so the next method opens a fresh one through
        ' the shared guard.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub GestioneOfferte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Volantini folder is created at load so the image copy in SalvaNuovaOfferta and
        ' ModificaOfferta has a destination folder.
        If System.IO.Directory.Exists(Principale.PercorsoDati & "\Img\Volantini") = False Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\Img\Volantini")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the saved-offer list using the same count-then-read pattern as RiempiElencoMerce.
    ''' It clears the grid itself, so every caller gets a fresh list.
    ''' </summary>
    Private Sub RiempiListaOfferte()
        DataGridView2.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim prezz As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim IDItem As Integer
        Dim intCount As Integer
        Dim strsql = "SELECT count(*) FROM OfferteVolantini"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        intCount = objReader(0)
        objReader.Close()

        If intCount > 0 Then
            strsql = "SELECT * FROM OfferteVolantini"
            Dim desc1 As String
            Dim objCommand2 As MySqlCommand
            Dim objReader2 As MySqlDataReader
            objCommand2 = New MySqlCommand(strsql, objConnection)
            objReader2 = objCommand2.ExecuteReader()
            For i As Integer = 0 To intCount - 1
                objReader2.Read()
                IDItem = objReader2(0)
                prezz = objReader2(1).ToString
                desc1 = objReader2(2).ToString

                DataGridView2.Rows.Add(1)
                ' The grid shows the first three columns of the row in table order. Column 0 is
                ' used as the ID by Inseriscidalista and by the delete handler, and column 2 is
                ' the text shown in the delete prompt.
                DataGridView2.Item(0, i).Value = objReader2(0)
                DataGridView2.Item(1, i).Value = objReader2(1)
                DataGridView2.Item(2, i).Value = objReader2(2)
            Next
            objReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' The offer list is filled on Shown, not on Load, so the form is already visible while the
    ''' query runs.
    ''' </summary>
    Private Sub GestioneOfferte_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        RiempiListaOfferte()
    End Sub

    ''' <summary>
    ''' A double click also raises CellClick first, so the PictureBox11 preview updates before
    ''' Inserisci runs.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Anteprima1()
    End Sub

    ''' <summary>
    ''' Looks up the image path stored in Merce for the ID in cell 0 of the current row and shows it
    ''' in PictureBox11.
    ''' </summary>
    Private Sub Anteprima1()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        Dim strsql = "SELECT Immagine FROM Merce WHERE ID=@ID"
        objCommand = New MySqlCommand(strsql, objConnection)
        objCommand.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        ' Any failure, such as an empty path, a missing file or no matching row, falls back to the
        ' control's InitialImage instead of raising an error.
        Try
            PictureBox11.Load(objReader(0).ToString)
        Catch ex As Exception
            PictureBox11.Image = PictureBox11.InitialImage
        End Try

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Inserisci()

    End Sub

    ''' <summary>
    ''' Starts a new offer from the selected product. It does nothing when the product grid is
    ''' empty.
    ''' </summary>
    Private Sub Inserisci()
        If DataGridView1.Rows.Count > 0 Then
            clearOfferta()
            ' An empty TextBox86 means no saved offer is loaded, which keeps Button15 from running
            ' an update.
            TextBox86.Text = ""
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Try

                Dim strsql As String = ""
                strsql = "SELECT Immagine FROM Merce WHERE ID=@ID"
                Dim objCommand As MySqlCommand
                Dim objReader As MySqlDataReader
                objCommand = New MySqlCommand(strsql, objConnection)
                objCommand.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
                objReader = objCommand.ExecuteReader()
                objReader.Read()

                ' TextBox76 is assigned only after the picture loads, so if the stored path fails
                ' to load, the path field stays empty from clearOfferta.
                PictureBox1.Load(objReader(0).ToString)
                TextBox76.Text = objReader(0).ToString

                objReader.Close()

            Catch ex As Exception
                PictureBox1.Image = PictureBox1.InitialImage
            End Try

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The product description (cell 2) becomes the offer title and all three item titles,
            ' and the barcode (cell 1) becomes all three item codes. The user then edits them.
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
    ''' Loads the offer selected in DataGridView2 into the edit fields. TextBox86 keeps its ID so
    ''' that Button15 updates that row.
    ''' </summary>
    Private Sub Inseriscidalista()
        If DataGridView2.Rows.Count > 0 Then
            clearOfferta()
            TextBox86.Text = DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim objCommand As MySqlCommand
            Dim objReader As MySqlDataReader

            Dim strsql = "SELECT * FROM OfferteVolantini WHERE ID=@ID"
            objCommand = New MySqlCommand(strsql, objConnection)
            objCommand.Parameters.AddWithValue("@ID", TextBox86.Text)
            objReader = objCommand.ExecuteReader()
            ' If the ID no longer exists, the fields stay as clearOfferta left them, but TextBox86
            ' still holds the ID.
            If objReader.Read() Then

            Try
                ' Here the path is assigned before the load, so a path that no longer opens is
                ' still kept and saved again on update.
                TextBox76.Text = objReader(21).ToString
                PictureBox1.Load(objReader(21).ToString)
            Catch ex As Exception
                PictureBox1.Image = PictureBox11.InitialImage
            End Try

            ' The ordinals assume ID at 0, CodiceOfferta at 1, and then the columns in the INSERT
            ' order of SalvaNuovaOfferta. For example, Titolo is 2, prezz1 is 8, Titolo2 is 9,
            ' imgO is 21 and noteO is 22. The second and third items are read in reverse text-box
            ' order, matching their parameter mapping.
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
    ''' Prices reset to "0,00", matching the designer defaults. PictureBox1 is not touched.
    ''' </summary>
    Private Sub clearOfferta()
        ' Clearing TextBox86 drops the loaded offer ID, so after any save or update, Button15 does
        ' nothing until an offer is loaded again from the list.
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
    ''' The list is refreshed after saving so the new offer shows with its ID.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SalvaNuovaOfferta()
        RiempiListaOfferte()
    End Sub

    ''' <summary>
    ''' Copies the chosen image into the Volantini folder, then inserts a new offer row built from
    ''' all the edit fields.
    ''' </summary>
    Private Sub SalvaNuovaOfferta()
        Try

            Dim origFile As String = TextBox76.Text
            ' The piece taken from the path starts at its last backslash. For "C:\foto\a.jpg",
            ' LastIndexOf gives 7 and the length is 13 - 7 = 6, giving "\a.jpg", which is appended
            ' after the Volantini folder path.
            Dim newFilename As String = Principale.PercorsoDati & "\Img\Volantini\" & TextBox76.Text.Substring(TextBox76.Text.LastIndexOf("\"), TextBox76.TextLength - TextBox76.Text.LastIndexOf("\"))
            ' File.Copy does not overwrite, so it throws when the destination exists, for example
            ' when an image already in Volantini is saved again. An empty path makes Substring
            ' throw. In both cases the empty Catch leaves TextBox76 with its current path.
            System.IO.File.Copy(origFile, newFilename)
            TextBox76.Text = newFilename
        Catch ex As Exception
        End Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim intCount As Integer

        strsql = "SELECT count(*) FROM OfferteVolantini"
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        intCount = objReader(0)
        objReader.Close()

        Dim nuovoCodice As String = ""
        ' For an Integer, Nothing equals 0, so both checks test for an empty table, which gets the
        ' code "10001".
        If intCount = Nothing Or intCount = 0 Then

            nuovoCodice = (10001).ToString

        Else
            strsql = "SELECT MAX(ID) FROM OfferteVolantini"
            Dim objCommand2 As MySqlCommand
            Dim objReader2 As MySqlDataReader
            Dim intCount2 As Integer
            objCommand2 = New MySqlCommand(strsql, objConnection)
            objReader2 = objCommand2.ExecuteReader()
            objReader2.Read()
            intCount2 = objReader2(0)
            objReader2.Close()
            ' The offer code is derived from the highest ID, not from existing codes. With MAX(ID)
            ' = 7, the new code is 10000 + 7 + 1 = "10008".
            nuovoCodice = (10000 + intCount2 + 1).ToString
        End If

        Dim objCmd As MySqlCommand
        Dim objAdapter As MySqlDataAdapter
        ' The ID is not listed, so it comes from the database. The column order here defines the
        ' ordinals that Inseriscidalista reads back.
        strsql = "INSERT INTO OfferteVolantini (CodiceOfferta,Titolo,"
        strsql = strsql & "Titolo1,Codice1,riga11,riga12,riga13,prezz1,"
        strsql = strsql & "Titolo2,Codice2,riga21,riga22,riga23,prezz2,"
        strsql = strsql & "Titolo3,Codice3,riga31,riga32,riga33,prezz3,"
        strsql = strsql & "imgO,noteO)"
        strsql = strsql & " VALUES "
        strsql = strsql & "(@CodiceOfferta,@Titolo,"
        strsql = strsql & "@Titolo1,@Codice1,@riga11,@riga12,@riga13,@prezz1,"
        strsql = strsql & "@Titolo2,@Codice2,@riga21,@riga22,@riga23,@prezz2,"
        strsql = strsql & "@Titolo3,@Codice3,@riga31,@riga32,@riga33,@prezz3,"
        strsql = strsql & "@imgO,@noteO)"
        objCmd = New MySqlCommand(strsql, objConnection)
        objCmd.Parameters.AddWithValue("@CodiceOfferta", nuovoCodice)
        objCmd.Parameters.AddWithValue("@Titolo", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@Titolo1", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@Codice1", TextBox15.Text)
        objCmd.Parameters.AddWithValue("@riga11", TextBox16.Text)
        objCmd.Parameters.AddWithValue("@riga12", TextBox17.Text)
        objCmd.Parameters.AddWithValue("@riga13", TextBox18.Text)
        objCmd.Parameters.AddWithValue("@prezz1", TextBox19.Text)
        objCmd.Parameters.AddWithValue("@Titolo2", TextBox25.Text)
        objCmd.Parameters.AddWithValue("@Codice2", TextBox24.Text)
        objCmd.Parameters.AddWithValue("@riga21", TextBox23.Text)
        objCmd.Parameters.AddWithValue("@riga22", TextBox22.Text)
        objCmd.Parameters.AddWithValue("@riga23", TextBox21.Text)
        objCmd.Parameters.AddWithValue("@prezz2", TextBox20.Text)
        objCmd.Parameters.AddWithValue("@Titolo3", TextBox31.Text)
        objCmd.Parameters.AddWithValue("@Codice3", TextBox30.Text)
        objCmd.Parameters.AddWithValue("@riga31", TextBox29.Text)
        objCmd.Parameters.AddWithValue("@riga32", TextBox28.Text)
        objCmd.Parameters.AddWithValue("@riga33", TextBox27.Text)
        objCmd.Parameters.AddWithValue("@prezz3", TextBox26.Text)
        objCmd.Parameters.AddWithValue("@imgO", TextBox76.Text)
        objCmd.Parameters.AddWithValue("@noteO", TextBox87.Text)
        ' ExecuteScalar runs the INSERT, and the result it returns is not used by any later code.
        objAdapter = objCmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Offerta Salvata", MsgBoxStyle.Information)
        ' Only the fields are reset. PictureBox1 keeps the last image until another one is loaded.
        clearOfferta()
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' A double click on a saved offer loads it for editing.
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Inseriscidalista()
    End Sub

    Private Sub DataGridView2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        ' Only a right mouse button press with at least one listed offer starts a delete, and a
        ' Yes in the confirmation box is required.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView2.Rows.Count > 0 Then
            If MsgBox("Eliminare definitivamente l'offerta selezionata? " & vbCrLf & "Descrizione: " & DataGridView2.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim objCmd As MySqlCommand
                Dim objAdapter As MySqlDataAdapter
                Dim strsql As String = "DELETE FROM OfferteVolantini WHERE ID =@ID"
                objCmd = New MySqlCommand(strsql, objConnection)
                ' The delete uses CurrentRow rather than e.RowIndex, so the row removed is the
                ' grid's current row, which is the row named in the prompt.
                objCmd.Parameters.AddWithValue("@ID", DataGridView2.CurrentRow.Cells(0).Value)
                objAdapter = objCmd.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

                ' The list is reloaded so the deleted offer disappears, and the row indexes used
                ' by the grid restart from 0.
                RiempiListaOfferte()
            End If
        End If
    End Sub


    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' An update runs only when TextBox86 holds the ID of an offer loaded through
        ' Inseriscidalista.
        If TextBox86.Text <> "" Then
            ModificaOfferta()
            RiempiListaOfferte()
        End If
    End Sub

    ''' <summary>
    ''' Same image copy as SalvaNuovaOfferta, then overwrites every editable column of the offer
    ''' whose ID is in TextBox86.
    ''' </summary>
    Private Sub ModificaOfferta()
        Try

            Dim origFile As String = TextBox76.Text
            Dim newFilename As String = Principale.PercorsoDati & "\Img\Volantini\" & TextBox76.Text.Substring(TextBox76.Text.LastIndexOf("\"), TextBox76.TextLength - TextBox76.Text.LastIndexOf("\"))
            System.IO.File.Copy(origFile, newFilename)
            TextBox76.Text = newFilename
        Catch ex As Exception
        End Try


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCmd As MySqlCommand
        Dim objAdapter As MySqlDataAdapter
        Dim appoString As String

        ' The ID is captured before clearOfferta empties TextBox86 at the end of this method.
        appoString = TextBox86.Text
        ' CodiceOfferta is not in the SET list, so an offer keeps the code it got when it was
        ' first saved.
        Dim strsql = "UPDATE OfferteVolantini SET Titolo=@Titolo,"
        strsql = strsql & "Titolo1=@Titolo1,Codice1=@Codice1,riga11=@riga11,riga12=@riga12,riga13=@riga13,prezz1=@prezz1,"
        strsql = strsql & "Titolo2=@Titolo2,Codice2=@Codice2,riga21=@riga21,riga22=@riga22,riga23=@riga23,prezz2=@prezz2,"
        strsql = strsql & "Titolo3=@Titolo3,Codice3=@Codice3,riga31=@riga31,riga32=@riga32,riga33=@riga33,prezz3=@prezz3,"
        strsql = strsql & "imgO=@imgO,noteO=@noteO" & " WHERE ID=@ID"
        objCmd = New MySqlCommand(strsql, objConnection)
        objCmd.Parameters.AddWithValue("@Titolo", TextBox6.Text)
        objCmd.Parameters.AddWithValue("@Titolo1", TextBox7.Text)
        objCmd.Parameters.AddWithValue("@Codice1", TextBox15.Text)
        objCmd.Parameters.AddWithValue("@riga11", TextBox16.Text)
        objCmd.Parameters.AddWithValue("@riga12", TextBox17.Text)
        objCmd.Parameters.AddWithValue("@riga13", TextBox18.Text)
        objCmd.Parameters.AddWithValue("@prezz1", TextBox19.Text)
        objCmd.Parameters.AddWithValue("@Titolo2", TextBox25.Text)
        objCmd.Parameters.AddWithValue("@Codice2", TextBox24.Text)
        objCmd.Parameters.AddWithValue("@riga21", TextBox23.Text)
        objCmd.Parameters.AddWithValue("@riga22", TextBox22.Text)
        objCmd.Parameters.AddWithValue("@riga23", TextBox21.Text)
        objCmd.Parameters.AddWithValue("@prezz2", TextBox20.Text)
        objCmd.Parameters.AddWithValue("@Titolo3", TextBox31.Text)
        objCmd.Parameters.AddWithValue("@Codice3", TextBox30.Text)
        objCmd.Parameters.AddWithValue("@riga31", TextBox29.Text)
        objCmd.Parameters.AddWithValue("@riga32", TextBox28.Text)
        objCmd.Parameters.AddWithValue("@riga33", TextBox27.Text)
        objCmd.Parameters.AddWithValue("@prezz3", TextBox26.Text)
        objCmd.Parameters.AddWithValue("@imgO", TextBox76.Text)
        objCmd.Parameters.AddWithValue("@noteO", TextBox87.Text)
        objCmd.Parameters.AddWithValue("@ID", appoString)
        objAdapter = objCmd.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Offerta Modificata", MsgBoxStyle.Information)
        clearOfferta()
    End Sub

    ''' <summary>
    ''' Same as Button2: starts a new offer from the double-clicked product.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Inserisci()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        CaricaImg()
    End Sub

    ''' <summary>
    ''' Lets the user pick any single file as the offer image and previews it in PictureBox1. The
    ''' file is copied into Volantini only when the offer is saved or updated.
    ''' </summary>
    Private Sub CaricaImg()
        OpenFileDialog1.Filter = "File (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' TextBox76 takes the chosen path even if the preview fails, so a file that is not an
            ' image is still stored as the offer's image path.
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
