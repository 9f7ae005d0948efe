''' <summary>
''' Manages the image records of one client: rows in the ImmaginiCliente table of an OLE DB (Jet)
''' database, each pointing to an image file copied under a per-client Pics folder. When the form is
''' shown it takes the client id and names from whichever client card is visible, and CaricaLista
''' fills the grid. Clicking a row loads the image and its fields into the editors. Saving, deleting
''' or inserting changes the table, writes an entry to the Operazioni log through
''' AggiungiParametriOperazione, closes the shared connection and reloads the list, which reopens
''' that connection.
''' </summary>
Public Class ImmaginiCliente
    ''' <summary>
    ''' The connection string is built once, when the form is created, from the path in
    ''' Principale.TextBox5, so that path must already be filled in before this form is
    ''' instantiated.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Client key, taken from TextBox42 in the Shown handler; it filters every query and names the
    ''' client's image folder.
    ''' </summary>
    Dim ID As String
    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta
    Private Sub ImmaginiCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Values are copied only when exactly one of the two client cards is visible; if both or
    ''' neither are, the text boxes keep whatever they already held.
    ''' </summary>
    Private Sub ImmaginiCliente_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If SchedaCliente.Visible = True And SchedaClienteS.Visible = False Then
            TextBox42.Text = SchedaCliente.TextBox35.Text
            TextBox1.Text = SchedaCliente.TextBox1.Text
            TextBox2.Text = SchedaCliente.TextBox2.Text
        End If
        If SchedaCliente.Visible = False And SchedaClienteS.Visible = True Then
            TextBox42.Text = SchedaClienteS.TextBox35.Text
            TextBox1.Text = SchedaClienteS.TextBox1.Text
            TextBox2.Text = SchedaClienteS.TextBox2.Text
        End If
        ID = TextBox42.Text
        CaricaLista()
    End Sub
    ''' <summary>
    ''' Clears the grid and TextBox5, the selected image id that Save and Delete check, so nothing
    ''' stays selected after a reload. Reads the row count first, then reads exactly that many rows.
    ''' The connection is left open, and the write routines run their first command on it.
    ''' </summary>
    Private Sub CaricaLista()
        DataGridView1.Rows.Clear()
        TextBox5.Text = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String = "SELECT count(*) FROM ImmaginiCliente WHERE IDcliente=?"
        Dim dbcomm As New OleDb.OleDbCommand(sql, objConnection)
        dbcomm.Parameters.AddWithValue("@IDcliente", ID.ToString)
        Dim dbread As OleDb.OleDbDataReader
        dbread = dbcomm.ExecuteReader
        dbread.Read()
        Dim Element As Integer
        ' The count sizes the loop below; for example, 3 matching rows make cont run 0, 1, 2 and
        ' fill grid rows 0 to 2.
        Element = dbread(0)
        dbread.Close()
        If Element > 0 Then
            sql = "SELECT * FROM ImmaginiCliente WHERE IDcliente=?"

            Dim dbcomm1 As New OleDb.OleDbCommand(sql, objConnection)
            dbcomm1.Parameters.AddWithValue("@IDcliente", ID.ToString)
            Dim dbread1 As OleDb.OleDbDataReader
            dbread1 = dbcomm1.ExecuteReader
            Dim cont As Integer
            ' Grid columns map to record fields 0, 2, 3 and 4 (id, file path, description, type);
            ' field 1 is not shown. Each pass adds one row and fills it at index cont, which
            ' matches only because the grid was cleared first.
            For cont = 0 To Element - 1 Step 1

                DataGridView1.Rows.Add(1)
                dbread1.Read()
                DataGridView1.Item(0, cont).Value = dbread1(0)
                DataGridView1.Item(1, cont).Value = dbread1(2)
                DataGridView1.Item(2, cont).Value = dbread1(3)
                DataGridView1.Item(3, cont).Value = dbread1(4)
            Next
            dbread1.Close()
        End If
       
    End Sub
    ''' <summary>
    ''' The image is copied into a new Bitmap so that the file stream can be closed without
    ''' invalidating the picture, and the file is not kept locked.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Try
            Dim bitmap As Image
            Using fs As New IO.FileStream(DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString, IO.FileMode.Open, IO.FileAccess.Read)
                Using img As Image = Image.FromStream(fs)
                    bitmap = New Bitmap(img)
                End Using
                PictureBox1.Image = bitmap
                TextBox5.Text = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value.ToString
                TextBox3.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString
                TextBox4.Text = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString
                fs.Close()
            End Using

        Catch ex As Exception
            ' Any failure, such as a missing file, an unreadable image or an empty cell, shows the
            ' initial image but still fills the fields; Convert.ToString turns Nothing into an
            ' empty string.
            PictureBox1.Image = PictureBox1.InitialImage
            If DataGridView1.CurrentRow IsNot Nothing Then
                TextBox5.Text = Convert.ToString(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
                TextBox3.Text = Convert.ToString(DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value)
                TextBox4.Text = Convert.ToString(DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value)
            End If
        End Try
        
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Saves only when an image row has been selected, that is, when TextBox5 holds its id.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TextBox5.Text <> "" Then
            SalvaDatiImmagine()
            CaricaLista()
        End If
        
    End Sub
    ''' <summary>
    ''' OLE DB parameters are matched by position, not by name, so the AddWithValue calls must
    ''' follow the order of the ? placeholders: description, type, id.
    ''' </summary>
    Private Sub SalvaDatiImmagine()
        Dim descrizione As String = TextBox3.Text
        Dim sql As String = "UPDATE ImmaginiCliente SET Descrizione=?, Tipologia=? WHERE ID=?"
        Dim dbcomm As New OleDb.OleDbCommand(sql, objConnection)
        dbcomm.Parameters.AddWithValue("@Descrizione", descrizione)
        dbcomm.Parameters.AddWithValue("@Tipologia", TextBox4.Text)
        dbcomm.Parameters.AddWithValue("@ID", TextBox5.Text)
        Dim dbdata As OleDb.OleDbDataAdapter
        ' The statement returns no value; only its side effect on the table matters.
        dbdata = dbcomm.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The logged user name is read from the main form.
        Dim utente2 As String = Principale.TextBox6.Text
        Dim descoperazione As String = "Salvati Dati Immagine per il cliente :" & TextBox1.Text & " " & TextBox2.Text
        'Evento
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim dbcomm1 As New OleDb.OleDbCommand(sql, objConnection)
        AggiungiParametriOperazione(dbcomm1, descoperazione, utente2)
        Dim dbdata1 As OleDb.OleDbDataAdapter
        dbdata1 = dbcomm1.ExecuteScalar
        ' Closing here means the next CaricaLista reopens the connection.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Adds the four log parameters in the order Data, Ora, Testo, Utente, matching the ?
    ''' placeholders of the Operazioni insert. The date is the midnight value formatted by the
    ''' current culture, and the time is not zero-padded, so 9:05 is stored as "9:5".
    ''' </summary>
    Private Sub AggiungiParametriOperazione(ByVal comando As OleDb.OleDbCommand, ByVal testo As String, ByVal utente As String)
        Dim adesso As Date = Now
        comando.Parameters.AddWithValue("@Data", CStr(adesso.Date))
        comando.Parameters.AddWithValue("@Ora", adesso.Hour & ":" & adesso.Minute)
        comando.Parameters.AddWithValue("@Testo", testo)
        comando.Parameters.AddWithValue("@Utente", utente)
    End Sub

    ''' <summary>
    ''' AndAlso keeps the confirmation box from appearing when no image is selected; the prompt
    ''' shows column 3, the value that Save stores as Tipologia.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox5.Text <> "" AndAlso MsgBox("Eliminare definitivamente l'immagine " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            EliminaImmagine()
            CaricaLista()
        End If
    End Sub
    ''' <summary>
    ''' Deletes the file named in column 1 first, then the row whose id is in column 0. If the file
    ''' is already gone, the row is still removed and the deletion is logged.
    ''' </summary>
    Private Sub EliminaImmagine()

        If System.IO.File.Exists(DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value) Then
            System.IO.File.Delete(DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value)
        End If
        Dim sql As String = "Delete From ImmaginiCliente WHERE ID=?"
        Dim dbcomm As New OleDb.OleDbCommand(sql, objConnection)
        dbcomm.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value.ToString)
        Dim dbdata As OleDb.OleDbDataAdapter
        dbdata = dbcomm.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim utente2 As String = Principale.TextBox6.Text
        Dim descoperazione As String = "Eliminata Immagine per il cliente :" & TextBox1.Text & " " & TextBox2.Text
        'Evento
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim dbcomm1 As New OleDb.OleDbCommand(sql, objConnection)
        AggiungiParametriOperazione(dbcomm1, descoperazione, utente2)
        Dim dbdata1 As OleDb.OleDbDataAdapter
        dbdata1 = dbcomm1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        InserisciImmagine()
        CaricaLista()
    End Sub
    Private Sub InserisciImmagine()
        ' A cancelled pick ends the routine without inserting anything.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim fileName As String = OpenFileDialog1.FileName
        ' The extension is taken without its dot and lowercased, so "Foto.JPG" gives "jpg". Only
        ' bmp, jpg, png and tiff pass the check below; "jpeg" and "tif" are rejected.
        Dim estensione As String = IO.Path.GetExtension(OpenFileDialog1.SafeFileName).TrimStart("."c).ToLower().Replace("'", "''")
        If estensione = "bmp" Or estensione = "jpg" Or estensione = "png" Or estensione = "tiff" Then
        Else
            MsgBox("File non adatto all'operazione!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Builds a year-month-day-hour-minute-second stamp, padding each part below 10 with a
        ' leading zero; month 3, day 7 at 9:05:02 gives "0307090502" after the year.
        Dim giorno, mese, ora, minuti, secondi As Integer
        Dim giochar, meschar, orachar, minchar, secchar As String
        mese = Date.Today.Month
        meschar = ""
        If mese < 10 Then meschar = "0"

        giorno = Date.Today.Day
        giochar = ""
        If giorno < 10 Then giochar = "0"

        ora = Date.Now.Hour
        orachar = ""
        If ora < 10 Then orachar = "0"

        minuti = Date.Now.Minute
        minchar = ""
        If minuti < 10 Then minchar = "0"

        secondi = Date.Now.Second
        secchar = ""
        If secondi < 10 Then secchar = "0"

        ' The stamp is unique only to the second; a second insert for the same client within that
        ' second gets the same name, and the Copy below, with overwrite set to True, replaces the
        ' earlier file.
        Dim filech As String = Date.Today.Year.ToString + meschar + CStr(mese) + giochar + CStr(giorno) + orachar + CStr(ora) + minchar + CStr(minuti) + secchar + CStr(secondi)
        ' Target path: data folder, then Pics, then the client id, then the stamp with the
        ' original extension.
        Dim FileNameP As String = Principale.PercorsoDati & "\Pics\" & ID & "\" & filech & "." & estensione
        If System.IO.Directory.Exists(Principale.PercorsoDati & "\Pics") Then
        Else
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\Pics")
        End If
        If System.IO.Directory.Exists(Principale.PercorsoDati & "\Pics\" & ID) Then
        Else
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\Pics\" & ID)
        End If
        System.IO.File.Copy(fileName, FileNameP, True)

        ' The new row starts with the placeholder 'Da inserire' for description and type, which
        ' the user then edits and saves through Button2.
        Dim sql As String = "INSERT INTO ImmaginiCliente (IDCliente,Percorso,Descrizione,Tipologia) VALUES (?,?,'Da inserire','Da inserire')"
        Dim dbcomm As New OleDb.OleDbCommand(sql, objConnection)
        dbcomm.Parameters.AddWithValue("@IDCliente", ID)
        dbcomm.Parameters.AddWithValue("@Percorso", FileNameP)
        Dim dbdata As OleDb.OleDbDataAdapter
        dbdata = dbcomm.ExecuteScalar
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim utente2 As String = Principale.TextBox6.Text
        Dim descoperazione As String = "Inserita Immagine per il cliente :" & TextBox1.Text & " " & TextBox2.Text
        'Evento
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim dbcomm1 As New OleDb.OleDbCommand(sql, objConnection)
        AggiungiParametriOperazione(dbcomm1, descoperazione, utente2)
        Dim dbdata1 As OleDb.OleDbDataAdapter
        dbdata1 = dbcomm1.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Track bar positions 0 to 4 map to the picture box size modes; any other value leaves the
    ''' current mode unchanged.
    ''' </summary>
    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        Select Case TrackBar1.Value
            Case 0
                PictureBox1.SizeMode = PictureBoxSizeMode.Normal
            Case 1
                PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            Case 2
                PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
            Case 3
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            Case 4
                PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        End Select
    End Sub
End Class
