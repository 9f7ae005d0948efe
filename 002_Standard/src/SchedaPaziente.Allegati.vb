' Backs the patient card's list tabs: the pathology and drug-formulary grids, the patient's image
' attachments, and the pathology picker that copies a pathology's stored texts into the exam
' fields. Each helper that touches the database opens its OLE DB connection if closed and closes
' it at the end, so helpers can be chained in any order. The grid loaders run a count query and
' then a select with the same filter, so the grid can be sized before it is filled. The insert,
' edit and delete buttons ask for confirmation, call a helper, reload the grid and log through
' SaveOperazioni. Attachments are stored as image bytes and decoded back into Bitmaps for the
' grid.
Imports MySql.Data.MySqlClient
Imports System.IO.File
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

#Region "Patologie"
    '''<summary>Carica le Patologie nella Griglia</summary>
    Private Sub RiempiGrigliaPatologie()

        ' Old rows are cleared first because the loader sizes the grid by adding exactly the
        ' counted number of blank rows below.
        DataGridViewPatologie.Rows.Clear()

        ' " AND 1" keeps the WHERE clause valid when no search is active: "WHERE 1 AND 1" matches
        ' every row, so the same SQL text serves both cases.
        Dim FiltroDescrizione As String = " AND 1"
        Dim ValoreRicerca As String = Nothing
        If (CheckBoxRicercaPatologie.Checked = True) Then
            FiltroDescrizione = " AND Descrizione LIKE ? "
            ' The search text goes in as a positional parameter wrapped in % wildcards, so typing
            ' "glau" matches any description containing it. The parameter is added only when this
            ' branch runs, which keeps one value per "?" placeholder.
            ValoreRicerca = "%" & TextBoxRicercaCampiTesto.Text & "%"
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Conta As Integer
        ' The count comes first so the grid can be pre-sized and the second reader is read exactly
        ' that many times.
        Dim sql As String = "SELECT Count(*) FROM OC_Patologie WHERE 1 " & FiltroDescrizione
        Dim cmd As New OleDbCommand(sql, objConnection)
        If ValoreRicerca IsNot Nothing Then cmd.Parameters.AddWithValue("?", ValoreRicerca)
        Dim Rs As OleDbDataReader = cmd.ExecuteReader
        Rs.Read()
        Conta = Rs(0)
        Rs.Close()

        If Conta > 0 Then
            DataGridViewPatologie.Rows.Add(Conta)
            sql = "SELECT * FROM OC_Patologie WHERE 1 " & FiltroDescrizione
            Dim cmd_I As New OleDbCommand(sql, objConnection)
            If ValoreRicerca IsNot Nothing Then cmd_I.Parameters.AddWithValue("?", ValoreRicerca)
            Dim Rs_I As OleDbDataReader = cmd_I.ExecuteReader
            For I As Integer = 0 To Conta - 1 Step 1
                Rs_I.Read()
                DataGridViewPatologie.Item(0, I).Value = Rs_I(0)
                ' The second grid column takes ordinal 67 of the record, which lies between the
                ' flag/text pairs at 1 to 66 and the pair at 68 and 69 that Applica reads.
                DataGridViewPatologie.Item(1, I).Value = Rs_I(67)

            Next
            Rs_I.Close()
        End If

        ' Leaving the connection closed lets the next helper open it again.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub

#End Region

#Region "Prontuario"
    Private Sub Button97_Click(sender As Object, e As EventArgs) Handles Button97.Click
        ' A refresh reloads with the current search settings, then re-highlights the current row.
        RiempiGrigliaProntuario()
        EvidenziaLineaProntuario()
    End Sub
    Private Sub EvidenziaLineaProntuario()
        'evidenzio la linea selezionata
        If DataGridViewProntuario.RowCount > 0 Then
            ' Every row is reset to white first, so only the current row ends up yellow even after
            ' the selection moves.
            For I As Integer = 0 To DataGridViewProntuario.RowCount - 1 Step 1
                DataGridViewProntuario.Rows(I).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridViewProntuario.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub
    '''<summary>Carica il Prontuario nella Griglia</summary>
    Private Sub RiempiGrigliaProntuario()

        ' Uses the same count-then-read pattern as the pathology loader, against the formulary
        ' connection and its Farmaci table. Ordinals 0 and 1 of each record fill the grid.
        DataGridViewProntuario.Rows.Clear()

        Dim FiltroDescrizione As String = " AND 1"
        Dim ValoreRicerca As String = Nothing
        If (CheckBoxRicercaProntuario.Checked = True) Then
            FiltroDescrizione = " AND Farmaco LIKE ? "
            ' Searches on the drug name; with the box unchecked every drug is listed.
            ValoreRicerca = "%" & TextBoxRicercaProntuario.Text & "%"
        End If
        If objConnectionProntuario.State = ConnectionState.Closed Then objConnectionProntuario.Open()
        Dim Conta As Integer
        Dim sql As String = "SELECT Count(*) FROM Farmaci WHERE 1 " & FiltroDescrizione
        Dim cmd As New OleDbCommand(sql, objConnectionProntuario)
        If ValoreRicerca IsNot Nothing Then cmd.Parameters.AddWithValue("?", ValoreRicerca)
        Dim Rs As OleDbDataReader = cmd.ExecuteReader
        Rs.Read()
        Conta = Rs(0)
        Rs.Close()

        If Conta > 0 Then
            DataGridViewProntuario.Rows.Add(Conta)
            sql = "SELECT * FROM Farmaci WHERE 1 " & FiltroDescrizione
            Dim cmd_I As New OleDbCommand(sql, objConnectionProntuario)
            If ValoreRicerca IsNot Nothing Then cmd_I.Parameters.AddWithValue("?", ValoreRicerca)
            Dim Rs_I As OleDbDataReader = cmd_I.ExecuteReader
            For I As Integer = 0 To Conta - 1 Step 1
                Rs_I.Read()
                DataGridViewProntuario.Item(0, I).Value = Rs_I(0)
                DataGridViewProntuario.Item(1, I).Value = Rs_I(1)

            Next
            Rs_I.Close()
        End If

        If objConnectionProntuario.State = ConnectionState.Open Then objConnectionProntuario.Close()


    End Sub

    Private Sub Button100_Click(sender As Object, e As EventArgs) Handles Button100.Click

        ' vbNo cancels the whole operation before any database change.
        If MsgBox("Inserire il nuovo Farmcao?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        Call InserisciNuovoFarmaco()
        ' RicavaIDProntuario's result becomes the ID that ModificaFarmaco and EliminaFarmaco use
        ' in WHERE ID=?, so a follow-up edit or delete targets this record.
        TextBoxIDProntuario.Text = RicavaIDProntuario()
        Call RiempiGrigliaProntuario()
        Call CaricaProntuario()
        Call SaveOperazioni(TextBoxProntuario.Text & " - Farmaco inserito.")
        MsgBox("Farmaco inserito.", MsgBoxStyle.Information)
    End Sub
    Private Sub InserisciNuovoFarmaco()
        If objConnectionProntuario.State = ConnectionState.Closed Then objConnectionProntuario.Open()
        Dim sql As Object
        ' Only the name comes from the form; the other five columns are written as empty strings.
        sql = "INSERT INTO Farmaci (Farmaco, PrezzoA, PrezzoV, Produttore, Immagine, Note) VALUES "
        sql = sql & "(?,'','','','','')"
        Dim cmd As New OleDbCommand(sql, objConnectionProntuario)
        cmd.Parameters.AddWithValue("?", TextBoxProntuario.Text)
        ' ExecuteScalar runs the INSERT. OLE DB parameters are positional, so the single value
        ' fills the single "?".
        Dim objAdapterPat As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnectionProntuario.State = ConnectionState.Open Then objConnectionProntuario.Close()
    End Sub
    Private Sub Button99_Click(sender As Object, e As EventArgs) Handles Button99.Click
        If MsgBox("Modificare il Farmcao?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        Call ModificaFarmaco()
        Call RiempiGrigliaProntuario()
        Call CaricaProntuario()
        Call SaveOperazioni(TextBoxProntuario.Text & " - Farmaco modificato.")
        MsgBox("Farmaco modificato.", MsgBoxStyle.Information)
    End Sub
    Private Sub ModificaFarmaco()
        If objConnectionProntuario.State = ConnectionState.Closed Then objConnectionProntuario.Open()
        Dim sql As Object
        sql = "UPDATE Farmaci SET Farmaco=? WHERE ID=?"
        Dim cmd As New OleDbCommand(sql, objConnectionProntuario)
        ' Parameters must be added in placeholder order: the new name for Farmaco=? first, then
        ' the ID for WHERE ID=?.
        cmd.Parameters.AddWithValue("?", TextBoxProntuario.Text)
        cmd.Parameters.AddWithValue("?", TextBoxIDProntuario.Text)
        Dim objAdapterPat As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnectionProntuario.State = ConnectionState.Open Then objConnectionProntuario.Close()
    End Sub

    Private Sub Button98_Click(sender As Object, e As EventArgs) Handles Button98.Click
        If MsgBox("Eliminare il Farmcao?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        ' The name is captured before the delete because the text box is cleared afterwards and
        ' the log still needs it.
        Dim NomeFarmaco As String = TextBoxProntuario.Text
        Call EliminaFarmaco()
        Call RiempiGrigliaProntuario()
        ' "0" and an empty name clear the selection of the deleted drug.
        TextBoxIDProntuario.Text = "0"
        TextBoxProntuario.Text = ""
        Call CaricaProntuario()
        Call SaveOperazioni(NomeFarmaco & " - Farmaco eliminato.")
        MsgBox("Farmaco Eliminato.", MsgBoxStyle.Information)

    End Sub

    Private Sub EliminaFarmaco()
        If objConnectionProntuario.State = ConnectionState.Closed Then objConnectionProntuario.Open()
        Dim sql As Object
        ' The delete matches on the ID in TextBoxIDProntuario only; the name field plays no part.
        sql = "DELETE * FROM Farmaci WHERE ID=?"
        Dim cmd As New OleDbCommand(sql, objConnectionProntuario)
        cmd.Parameters.AddWithValue("?", TextBoxIDProntuario.Text)
        Dim objAdapterPat As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnectionProntuario.State = ConnectionState.Open Then objConnectionProntuario.Close()
    End Sub
#End Region

#Region "Allegati"
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        ' Zoom fits the whole picture while keeping its proportions. The paired handler below
        ' switches to StretchImage, which fills the box and may distort the picture.
        PictureBoxINSAllegato.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        PictureBoxINSAllegato.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Private Sub Button74_Click(sender As Object, e As EventArgs) Handles Button74.Click
        ' The filter offers three entries, JPEG, BMP and PNG, each with its extensions.
        OpenFileDialog1.Filter = "File immagine (jpg)|*.jpg;*.jpeg|(bmp)|*.bmp|(png)|*.png"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBoxPercorsofile.Text = OpenFileDialog1.FileName
            TextBoxNomeFile.Text = OpenFileDialog1.SafeFileName
        End If
        ' This block runs whether or not the dialog was confirmed, so after a cancel it reloads
        ' whatever path the text box already holds.
        Try
            ' LoadAsync loads in the background, so Image can still be Nothing right after this
            ' call; Button75 checks for that. The copy to imgtemp.jpg beside the executable
            ' overwrites any earlier copy.
            PictureBoxINSAllegato.LoadAsync(TextBoxPercorsofile.Text)

            'salvo in locale
            File.Copy(TextBoxPercorsofile.Text, Application.StartupPath & "\imgtemp.jpg", True)
        Catch ex As Exception
            ' A failure in the load call or the copy clears the path, name and preview, leaving
            ' nothing for the insert button to save.
            TextBoxPercorsofile.Text = ""
            TextBoxNomeFile.Text = ""
            MsgBox("File Non valido", vbCritical)
            PictureBoxINSAllegato.Image = Nothing
        End Try


    End Sub

    Private Sub Button75_Click(sender As Object, e As EventArgs) Handles Button75.Click
        ' Inserting is refused when no picture is loaded, including while LoadAsync is still
        ' running.
        If PictureBoxINSAllegato.Image Is Nothing Then
            MsgBox("File Non valido", vbCritical)
            Exit Sub
        End If
        If MsgBox("Inserire L'immagine allegato?", vbYesNo) = MsgBoxResult.No Then Exit Sub
        Call InserisciAllegato()
        Call RiempiGrigliaAllegati()
        TextBoxPercorsofile.Text = ""
        TextBoxNomeFile.Text = ""
        PictureBoxINSAllegato.Image = Nothing

        ' The insert date picker goes back to today. The date filter in RiempiGrigliaAllegati also
        ' reads this picker.
        DateTimePickerINSAllegato.Value = Date.Today()
        ' The log still shows the description because TextBoxINSDescrizioneAllegato is not cleared
        ' above.
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Allegato (" & TextBoxINSDescrizioneAllegato.Text & ") inserito.")
        MsgBox("Allegato inserito.", MsgBoxStyle.Information)
    End Sub

    Private Sub InserisciAllegato()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The whole table is loaded into memory on each insert; this gives the adapter the schema
        ' from which the command builder derives its INSERT.
        Dim sql As String = "SELECT * FROM OC_Allegati"
        Dim objAdapter As New OleDbDataAdapter(sql, objConnection)
        Dim objAutoCommand As New OleDbCommandBuilder(objAdapter)
        ' aggiungo i dati della query ad un Dataset 
        Dim set_dati As New DataSet()
        ' AddWithKey brings the primary key into the schema, which the command builder needs for
        ' its generated commands.
        objAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        objAdapter.Fill(set_dati, "Dati")
        ' creo una nuova riga da aggiungere alla query 
        Dim r As DataRow = set_dati.Tables("Dati").NewRow()
        ' aggiungo i valori dei campi
        r("IDCliente") = ID
        ' Only the date part is stored, which drops the picker's time of day.
        r("Data") = DateTimePickerINSAllegato.Value.Date
        r("Descrizione") = TextBoxINSDescrizioneAllegato.Text
        ' The picture is stored as bytes in its loaded format through imgToByteArray.
        r("Allegato") = imgToByteArray(PictureBoxINSAllegato.Image)
        ' aggiungo i dati al dataset 
        set_dati.Tables("Dati").Rows.Add(r)
        ' Update sends only rows in the Added state, here the single new row, as an INSERT.
        objAdapter.Update(set_dati, "Dati")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Public Function imgToByteArray(img As Image) As Byte()
        Using mStream As New MemoryStream()
            ' Saving with RawFormat keeps the image's own encoding, so a picture loaded from a
            ' JPEG file yields JPEG bytes.
            img.Save(mStream, img.RawFormat)
            Return mStream.ToArray()
        End Using
    End Function

    Public Function ConvertImgToBase64(ByVal Img As Image) As String

        Dim base64String As String = ""

        ' The file picker, the double-click viewer and this method all use imgtemp.jpg, and each
        ' overwrites it.
        Dim percorso As String = Application.StartupPath & "\imgtemp.jpg"


        If IO.File.Exists(percorso) Then
            ' Deleting first gives Save a fresh file to write.
            IO.File.Delete(percorso)
        End If
        Img.Save(percorso)
        ' Read the file and convert it to Base64 string
        If My.Computer.FileSystem.FileExists(percorso) Then
            Using fs As New System.IO.FileStream(percorso, IO.FileMode.Open)

                Dim bytes As [Byte]()

                Dim br As New System.IO.BinaryReader(fs)

                ' The whole file is read in one call; CInt overflows on a file of 2 GB or more.
                bytes = br.ReadBytes(CInt(fs.Length))


                base64String = Convert.ToBase64String(bytes)

                fs.Close()

            End Using
        End If

        Return base64String

    End Function


    Function ConvertBaseTo64Img(ByVal base64string As String) As Image
        Dim vstream As New MemoryStream()
        Dim imageBytes As [Byte]()

        ' '+' characters that arrive as spaces, as happens when base64 passes through URL form
        ' encoding, are restored before decoding. FromBase64String throws on text that is still
        ' not valid base64.
        Dim base64 As String = base64string.Replace(" ", "+")

        imageBytes = System.Convert.FromBase64String(base64)

        ' The stream stays open because an Image made by FromStream needs its stream for as long
        ' as the image is in use.
        vstream = New MemoryStream(imageBytes)
        Dim finalImage As Image = Image.FromStream(vstream)


        Return finalImage

    End Function


    Private Sub Button77_Click(sender As Object, e As EventArgs) Handles Button77.Click
        ' The refresh re-applies the current filters, then re-highlights the current row.
        Call RiempiGrigliaAllegati()
        Call EvidenziaLineaAllegati()
    End Sub
    Private Sub EvidenziaLineaAllegati()
        'evidenzio la linea selezionata
        If DataGridViewAllegati.RowCount > 0 Then
            ' As in EvidenziaLineaProntuario, every row is reset before the current one is
            ' colored.
            For I As Integer = 0 To DataGridViewAllegati.RowCount - 1 Step 1
                DataGridViewAllegati.Rows(I).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridViewAllegati.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub RiempiGrigliaAllegati()
        DataGridViewAllegati.Rows.Clear()
        Dim FiltroDescrizione As String = " AND 1"
        Dim ValoreRicerca As String = Nothing
        ' This initial value is replaced by the count query below before it is used.
        Dim sql As String = " AND 1"
        If (CheckBoxRicercaAllegato.Checked = True) Then
            FiltroDescrizione = " AND Descrizione LIKE ? "
            ValoreRicerca = "%" & TextBoxRicercaAllegato.Text & "%"
        End If
        ' The date check comes after the text check and overwrites it. With both boxes ticked only
        ' the date filters, and the text parameter is dropped to keep one value per placeholder.
        If (CheckBoxRicercaDataAllegato.Checked = True) Then
            ' The date from the insert picker is inlined as an Access literal in month/day/year
            ' order and must match Data exactly.
            FiltroDescrizione = " AND Data=#" & DateTimePickerINSAllegato.Value.Month & "/" & DateTimePickerINSAllegato.Value.Day & "/" & DateTimePickerINSAllegato.Value.Year & "# "
            ValoreRicerca = Nothing
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Conta As Integer

        sql = "SELECT Count(*) FROM OC_Allegati WHERE IDCliente=? AND 1 " & FiltroDescrizione
        Dim cmd As New OleDbCommand(sql, objConnection)
        ' IDCliente is always the first placeholder, so its parameter is added before the optional
        ' search text.
        cmd.Parameters.AddWithValue("?", TextBoxIDCliente.Text)
        If ValoreRicerca IsNot Nothing Then cmd.Parameters.AddWithValue("?", ValoreRicerca)
        Dim Rs As OleDbDataReader = cmd.ExecuteReader
        Rs.Read()
        Conta = Rs(0)
        Rs.Close()

        If Conta > 0 Then
            DataGridViewAllegati.Rows.Add(Conta)
            ' Newest attachments come first; those with the same date show the higher ID first.
            sql = "SELECT * FROM OC_Allegati WHERE IDCliente=? AND 1 " & FiltroDescrizione & " ORDER BY Data DESC, ID DESC"
            Dim cmd_I As New OleDbCommand(sql, objConnection)
            cmd_I.Parameters.AddWithValue("?", TextBoxIDCliente.Text)
            If ValoreRicerca IsNot Nothing Then cmd_I.Parameters.AddWithValue("?", ValoreRicerca)
            Dim Rs_I As OleDbDataReader = cmd_I.ExecuteReader
            For I As Integer = 0 To Conta - 1 Step 1
                Rs_I.Read()
                DataGridViewAllegati.Item(0, I).Value = Rs_I(0)
                ' Grid column 1 gets ordinal 3 and column 2 gets ordinal 2. The double-click
                ' handler reads them back as the description and the date.
                DataGridViewAllegati.Item(1, I).Value = Rs_I(3)
                ' This keeps the first ten characters of the value's text, which is the date part
                ' when that text starts with a ten-character date. A shorter text would make
                ' Substring throw.
                DataGridViewAllegati.Item(2, I).Value = Rs_I(2).ToString.Substring(0, 10)

                ' Column 3 holds an image decoded from the stored bytes at ordinal 4.
                DataGridViewAllegati.Item(3, I).Value = byteArrayToImage(Rs_I(4))

            Next
            Rs_I.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Public Function byteArrayToImage(byteArrayIn As Byte()) As Image
        Using mStream As New MemoryStream(byteArrayIn)
            Using img As Image = Image.FromStream(mStream)
                ' Copying into a new Bitmap lets both Using blocks dispose the stream and the
                ' decoded image: an image from FromStream needs its stream alive, but the copy
                ' does not.
                Return New Bitmap(img)
            End Using
        End Using
    End Function

    Private Sub DataGridViewAllegati_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAllegati.CellClick
        ' A single click only re-highlights the row; loading the attachment into the edit fields
        ' needs a double-click.
        Call EvidenziaLineaAllegati()
    End Sub

    Private Sub DataGridViewAllegati_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAllegati.CellContentClick

    End Sub

    Private Sub DataGridViewAllegati_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAllegati.CellDoubleClick
        ' The current row is copied into the edit fields: ID, description, image and date. The
        ' date is converted from the grid's date text.
        TextBoxIDAllegato.Text = DataGridViewAllegati.Item(0, DataGridViewAllegati.CurrentRow.Index).Value
        TextBoxAllegato.Text = DataGridViewAllegati.Item(1, DataGridViewAllegati.CurrentRow.Index).Value
        PictureBoxAllegato.Image = DataGridViewAllegati.Item(3, DataGridViewAllegati.CurrentRow.Index).Value

        DateTimePickerAllegato.Value = DataGridViewAllegati.Item(2, DataGridViewAllegati.CurrentRow.Index).Value
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        PictureBoxAllegato.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        PictureBoxAllegato.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Private Sub Button78_Click(sender As Object, e As EventArgs) Handles Button78.Click
        If MsgBox("Modificare i dati dell'allegato?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        Call ModificaAllegato()
        Call RiempiGrigliaAllegati()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Allegato (" & TextBoxAllegato.Text & ") Modificato.")
        MsgBox("Allegato modificato.", MsgBoxStyle.Information)
    End Sub

    Private Sub ModificaAllegato()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        ' The edited date is inlined in month/day/year order like the filter above. The
        ' description and the ID go in as parameters, in placeholder order.
        sql = "UPDATE OC_Allegati SET Data=#" & DateTimePickerAllegato.Value.Month & "/" & DateTimePickerAllegato.Value.Day & "/" & DateTimePickerAllegato.Value.Year & "#,"
        sql = sql & "Descrizione=? WHERE ID=?"
        Dim cmd As New OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("?", TextBoxAllegato.Text)
        cmd.Parameters.AddWithValue("?", TextBoxIDAllegato.Text)
        Dim objAdapterPat As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button76_Click(sender As Object, e As EventArgs) Handles Button76.Click
        If MsgBox("Eliminare l'allegato?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        ' The description is captured before the delete because its box is cleared afterwards.
        Dim DescrizioneAllegato As String = TextBoxAllegato.Text
        Call EliminaAllegato()
        Call RiempiGrigliaAllegati()
        TextBoxIDAllegato.Text = "0"
        TextBoxAllegato.Text = ""
        DateTimePickerAllegato.Value = Date.Today()
        Call SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Allegato (" & DescrizioneAllegato & ") Eliminato.")
        MsgBox("Allegato eliminato.", MsgBoxStyle.Information)
    End Sub

    Private Sub EliminaAllegato()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql As Object
        ' The delete matches on TextBoxIDAllegato only, which the double-click handler fills.
        sql = "DELETE * FROM OC_Allegati WHERE ID=?"
        Dim cmd As New OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("?", TextBoxIDAllegato.Text)
        Dim objAdapterPat As OleDbDataAdapter = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' A click on the attachment switches it between its two views, Auto and Stretch.
    ''' </summary>
    Private Sub PictureBoxAllegato_Click(sender As Object, e As EventArgs) Handles PictureBoxAllegato.Click
        If RadioButton3.Checked Then RadioButton4.Checked = True Else RadioButton3.Checked = True
    End Sub

    ''' <summary>
    ''' A double click opens the attachment at its own size in the system's picture viewer, from a
    ''' copy in imgtemp.jpg. With no attachment loaded nothing opens.
    ''' </summary>
    Private Sub PictureBoxAllegato_DoubleClick(sender As Object, e As EventArgs) Handles PictureBoxAllegato.DoubleClick
        Try
            PictureBoxAllegato.Image.Save(Path.Combine(Application.StartupPath, "imgtemp.jpg"))
            Process.Start(Path.Combine(Application.StartupPath, "imgtemp.jpg"))
        Catch ex As Exception
        End Try
    End Sub
#End Region

    Private Sub Button101_Click(sender As Object, e As EventArgs) Handles Button101.Click
        Call Principale.Audio("Click")
        ' An already open instance is closed before the form is shown again as an MDI child of
        ' Principale.
        StampaVisiteOculista.Close()
        StampaVisiteOculista.MdiParent = Principale
        StampaVisiteOculista.Show()
    End Sub

#Region "Patologie"
    Private Sub CaricaPatologie()
        ' All five lists are rebuilt. ComboBoxPatologiaID holds the IDs at the same indexes as the
        ' descriptions in the other four, and that is how a chosen description becomes an ID.
        ComboBoxPatologiaEO.Items.Clear()
        ComboBoxPatologiaAE.Items.Clear()
        ComboBoxPatologiaVO.Items.Clear()
        ComboBoxPatologiaP.Items.Clear()
        ComboBoxPatologiaID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As Object
        sql = "SELECT count(*) FROM OC_Patologie"
        Dim cmd As New OleDbCommand(sql, objConnection)
        Dim Rs As OleDbDataReader = cmd.ExecuteReader()
        Rs.Read()
        Dim conta As Integer = Rs(0)
        Rs.Close()
        ' With no pathologies the four pickers are disabled, and the ID text "0" makes Applica
        ' return without doing anything.
        If conta > 0 Then
            ComboBoxPatologiaEO.Enabled = True
            ComboBoxPatologiaAE.Enabled = True
            ComboBoxPatologiaVO.Enabled = True
            ComboBoxPatologiaP.Enabled = True
            sql = "SELECT ID,Descrizione FROM OC_Patologie"
            Dim cmd_I As New OleDbCommand(sql, objConnection)
            Dim Rs_I As OleDbDataReader = cmd_I.ExecuteReader()
            ' Each record adds its description to the four pickers and its ID to
            ' ComboBoxPatologiaID, so the index positions stay aligned.
            For n As Integer = 0 To conta - 1
                Rs_I.Read()
                ComboBoxPatologiaEO.Items.Add(Rs_I(1))
                ComboBoxPatologiaAE.Items.Add(Rs_I(1))
                ComboBoxPatologiaVO.Items.Add(Rs_I(1))
                ComboBoxPatologiaP.Items.Add(Rs_I(1))

                ComboBoxPatologiaID.Items.Add(Rs_I(0))
            Next
            Rs_I.Close()
            ' Setting index 0 raises each SelectedIndexChanged handler, so ComboBoxPatologiaID
            ' ends on the first record's ID.
            ComboBoxPatologiaEO.SelectedIndex = 0
            ComboBoxPatologiaAE.SelectedIndex = 0
            ComboBoxPatologiaVO.SelectedIndex = 0
            ComboBoxPatologiaP.SelectedIndex = 0
        Else
            ComboBoxPatologiaEO.Enabled = False
            ComboBoxPatologiaAE.Enabled = False
            ComboBoxPatologiaVO.Enabled = False
            ComboBoxPatologiaP.Enabled = False
            ComboBoxPatologiaEO.Text = "Nessuna "
            ComboBoxPatologiaAE.Text = "Nessuna "
            ComboBoxPatologiaVO.Text = "Nessuna "
            ComboBoxPatologiaP.Text = "Nessuna "
            ComboBoxPatologiaID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub ComboBoxPatologiaEO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxPatologiaEO.SelectedIndexChanged
        ' The chosen index is mirrored into the ID list. With records A (ID 7) and B (ID 9),
        ' picking B gives index 1 and ComboBoxPatologiaID.Text "9". All four pickers share this
        ' one list, so the picker changed last decides the ID.
        ComboBoxPatologiaID.SelectedIndex = ComboBoxPatologiaEO.SelectedIndex
    End Sub

    Private Sub ComboBoxPatologiaAE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxPatologiaAE.SelectedIndexChanged
        ComboBoxPatologiaID.SelectedIndex = ComboBoxPatologiaAE.SelectedIndex
    End Sub

    Private Sub ComboBoxPatologiaVO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxPatologiaVO.SelectedIndexChanged
        ComboBoxPatologiaID.SelectedIndex = ComboBoxPatologiaVO.SelectedIndex
    End Sub
    Private Sub ComboBoxPatologiaEO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBoxPatologiaEO.KeyPress
        ' Swallowing every key keeps the text equal to a list item, so typing can't leave the
        ' shown text out of step with the ID list.
        e.Handled = True
    End Sub

    Private Sub ComboBoxPatologiaAE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBoxPatologiaAE.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxVPatologiaO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBoxPatologiaVO.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBoxPatologiaP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBoxPatologiaP.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBoxPatologiaP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxPatologiaP.SelectedIndexChanged
        ComboBoxPatologiaID.SelectedIndex = ComboBoxPatologiaP.SelectedIndex

    End Sub

    Private Sub Button103_Click(sender As Object, e As EventArgs) Handles Button103.Click
        ' All four apply buttons pass ComboBoxPatologiaID.Text, so each applies the pathology
        ' chosen last in any of the four pickers.
        Call Applica(ComboBoxPatologiaID.Text)
    End Sub

    Private Sub Button102_Click(sender As Object, e As EventArgs) Handles Button102.Click
        Call Applica(ComboBoxPatologiaID.Text)
    End Sub

    Private Sub Button104_Click(sender As Object, e As EventArgs) Handles Button104.Click
        Call Applica(ComboBoxPatologiaID.Text)
    End Sub

    Private Sub Button105_Click(sender As Object, e As EventArgs) Handles Button105.Click
        Call Applica(ComboBoxPatologiaID.Text)
    End Sub


#End Region



    ''' <summary>
    ''' Applies the pathology IDPatologia to the card: each field the pathology is associated with
    ''' (its Campo_..._CK flag "S") takes the pathology's text for it (Testo_...). The flags sit on
    ''' the odd ordinals 1 to 65 of OC_Patologie, each followed by its text, and the near cover
    ''' test's on 68, as CaricaDati reads them. ID "0" (no pathologies) applies nothing.
    ''' </summary>
    Private Sub Applica(ByVal IDPatologia As String)
        ' Val gives 0 for "0" and for text that doesn't start with a number, so an empty ID also
        ' stops here.
        If Val(IDPatologia) = 0 Then Exit Sub
        ' The order of this array fixes the column pairs: box n reads its flag at 1+2n and its
        ' text at 2+2n. The first box uses 1 and 2, and the 33rd, TextBoxPrescrizione, uses 65 and
        ' 66.
        Dim Campi() As TextBox = {TextBoxAnnesi_OD, TextBoxCongiuntiva_OD, TextBoxCornea_OD, TextBoxCamera_anteriore_OD, TextBoxIride_OD, TextBoxPupilla_OD, TextBoxCristallino_OD, TextBoxFundus_OD,
                                  TextBoxGonioscopia_OD, TextBoxTestHessLancaster_OD, TextBoxOCT_OD, TextBoxCampoVisivo_OD, TextBoxTopografia_OD,
                                  TextBoxAnnesi_OS, TextBoxCongiuntiva_OS, TextBoxCornea_OS, TextBoxCamera_anteriore_OS, TextBoxIride_OS, TextBoxPupilla_OS, TextBoxCristallino_OS, TextBoxFundus_OS,
                                  TextBoxGonioscopia_OS, TextBoxTestHessLancaster_OS, TextBoxOCT_OS, TextBoxCampoVisivo_OS, TextBoxTopografia_OS,
                                  TextBoxCoverTest, TextBoxMotilitàOculoEstrinseca, TextBoxPuntoProssimoConvergenza, TextBoxLangII, TextBoxTestIshihara, TextBoxConclusioni, TextBoxPrescrizione}

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("SELECT * FROM OC_Patologie WHERE ID=?", objConnection)
        cmd.Parameters.AddWithValue("?", CInt(IDPatologia))
        Dim Rs As OleDbDataReader = cmd.ExecuteReader()
        ' If no record has this ID, nothing changes. Fields whose flag isn't "S" keep their
        ' current text.
        If Rs.Read() Then
            For n As Integer = 0 To Campi.Length - 1
                If Rs(1 + 2 * n).ToString = "S" Then Campi(n).Text = Rs(2 + 2 * n).ToString
            Next
            ' TextBoxCoverTest2 has its own pair at 68 and 69, outside the loop.
            If Rs(68).ToString = "S" Then TextBoxCoverTest2.Text = Rs(69).ToString
        End If
        Rs.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
