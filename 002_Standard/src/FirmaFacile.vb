' Captures a customer's handwritten signature and front and back images of an identity document,
' then stores the three as Base64 text in the FirmaFacile table of an OLE DB database, and lists,
' previews and deletes the stored sets. On load the customer ID comes from whichever customer form
' is visible, and a background bitmap is copied into a drawing surface that the mouse handlers
' paint on. Saving runs DocumentoOK first, encodes each image through a temporary file, inserts
' one row, then clears the inputs and rebuilds the grid through CaricaDocumenti. Every database
' routine opens the shared objConnection only if it is closed and closes it again when done.
Imports System.Drawing.Image
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Data
Imports System.Data.OleDb
Public Class FirmaFacile
    Dim drawOn As Boolean ' indica se si sta disegnando
    Dim drawWitdh As Single = 3 ' spessore del tratto
    Dim P As Pen = New Pen(Color.Black, drawWitdh) ' pennello che disegna
    Dim drawX As Integer, drawY As Integer ' coordinate
    Private bmpSfondo As Bitmap ' bitmap di sfondo
    Private bmpCorrente As Bitmap ' bitmap corrente
    ''' <summary>
    ''' The trailing backslash lets file names be appended by plain concatenation, as in
    ''' percorsoImgs &amp; "Temp.png".
    ''' </summary>
    Private percorsoImgs As String = System.Windows.Forms.Application.StartupPath & "\" ' cartella delle immagini
    Dim PX As Integer = 0
    Dim PY As Integer = 0
    Public WithEvents TCP00 As New WebClient
    Dim IDCliente As Integer = 0
    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta
    ''' <summary>
    ''' Set by the first stroke drawn in PBX and reset whenever the signature surface is cleared;
    ''' DocumentoOK refuses to save while it is False.
    ''' </summary>
    Dim FirmaOK As Boolean = False
    Dim DATAOK As Date = Date.Today
    Dim FIRMA As String = ""
    Dim DOCUMENTOF As String = ""
    Dim DOCUMENTOR As String = ""
    ''' <summary>
    ''' A field initializer, so the database path is read from Principale.TextBox5 once, when the
    ''' form is created; later edits to that box do not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Picks the customer whose documents are shown. SchedaCliente is checked second, so it wins
    ''' when both forms are visible; with neither visible IDCliente stays 0.
    ''' </summary>
    Private Sub FirmaFacile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If AnagraficaClienti.Visible = True Then
            IDCliente = AnagraficaClienti.DataGridView1(0, AnagraficaClienti.DataGridView1.CurrentRow.Index).Value
        End If
        If SchedaCliente.Visible = True Then
            ' The text box value is converted implicitly to Integer on assignment.
            IDCliente = SchedaCliente.TextBox35.Text
        End If
        TextBoxIDCliente.Text = IDCliente

        ' ******************************************************************************************
        '                                Gestisce il Canvas Firma
        ' ******************************************************************************************

        'Verifico Se esiste il file altrimenti lo scarico dal server
        If IO.File.Exists(percorsoImgs & "Trasparente.png") = False Then
            ' The background image is downloaded only when it is missing from the startup folder,
            ' so later runs use the local copy.
            Dim strURL As String = "http://www.software-firma.example/public/Software/FirmaFacile/Trasparente.png"
            TCP00.DownloadFile(strURL, percorsoImgs & "Trasparente.png")
            TCP00.Dispose()
        End If

        ' carico l'immagine di sfondo e la copio in quella corrente
        bmpSfondo = GetBitmap(percorsoImgs & "Trasparente.png")
        ' The drawing goes onto a copy, which leaves bmpSfondo untouched so clearing can start
        ' again from it.
        bmpCorrente = New Bitmap(bmpSfondo)

        PBX.Image = bmpCorrente

    End Sub

    ''' <summary>
    ''' Fills the grid each time the form is shown, after Load has set IDCliente.
    ''' </summary>
    Private Sub FirmaFacile_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        CaricaDocumenti()
    End Sub
    ''' <summary>
    ''' Resets the preview area, counts the customer's rows, then reads exactly that many rows and
    ''' fills one grid line per row with ID, expiry date and the three decoded images.
    ''' </summary>
    Private Sub CaricaDocumenti()
        DataGridView1.Rows.Clear()
        PictureBoxMiniFirma.Image = Nothing
        PictureBoxMiniDF.Image = Nothing
        PictureBoxMiniDR.Image = Nothing
        DateTimePicker2.Value = Date.Today
        TextBoxIDdoc.Text = ""
        '*******************************************************
        'Carica elenco Documentazione
        '*******************************************************
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim Command As System.Data.OleDb.OleDbCommand
        Dim DR As System.Data.OleDb.OleDbDataReader
        Dim NumRec As Integer
        strSQL = "SELECT count(*) FROM FirmaFacile WHERE IDCliente=?"
        Command = New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Command.Parameters.AddWithValue("@IDCliente", IDCliente)
        DR = Command.ExecuteReader
        ' Rilevazione dei dati ricevuti.
        DR.Read()
        ' NumRec sets both whether the second query runs and how many rows the loop reads.
        NumRec = CInt(DR.Item(0))
        DR.Close()

        If NumRec > 0 Then
            Dim I As Integer
            strSQL = "SELECT * FROM FirmaFacile WHERE IDCliente=?"
            Command = New OleDbCommand(strSQL, objConnection)
            Command.Parameters.AddWithValue("@IDCliente", IDCliente)
            Using DR3 As OleDbDataReader = Command.ExecuteReader
            For I = 0 To (NumRec - 1)
                DR3.Read()
                DataGridView1.Rows.Add(1)
                DataGridView1(0, I).Value = DR3.Item(0)
                ' Keeps only the first ten characters of the stored value's text, which the grid
                ' then holds as a string; shorter text would make Substring throw.
                DataGridView1(1, I).Value = DR3.Item(2).ToString.Substring(0, 10)
                ' ***************************************************************************
                '        Se la data di scadenza è già passata scrive in Rosso
                ' ***************************************************************************
                If Date.Today > DataGridView1(1, I).Value Then
                    DataGridView1(1, I).Style.BackColor = Color.Red
                Else
                    DataGridView1(1, I).Style.BackColor = Color.GreenYellow
                End If
                ' These cells hold Image objects decoded from Base64 text; the double-click
                ' handler later copies columns 2, 3 and 4 straight into the signature, front and
                ' back previews.
                DataGridView1(2, I).Value = Conevtritore64Img(DR3.Item(3))
                DataGridView1(3, I).Value = Conevtritore64Img(DR3.Item(4))
                DataGridView1(4, I).Value = Conevtritore64Img(DR3.Item(5))
            Next I

            End Using
        End If
        '*****************************************
        'Chiude la Connessione
        '*****************************************
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '*******************************************************
        'Carica l'elenco termina qui
        '*******************************************************
    End Sub
    ''' <summary>
    ''' Reads the file through a stream and copies it into a new Bitmap, so both the stream and the
    ''' file can be released once the Using blocks end.
    ''' </summary>
    Private Function GetBitmap(ByVal nomeFile As String) As Bitmap
        ' crea un'immagine dal percorso di un'immagine
        Using fs As New FileStream(nomeFile, FileMode.Open, FileAccess.Read)
            Using img As Image = System.Drawing.Bitmap.FromStream(fs)
                GetBitmap = New Bitmap(img)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Only the left button starts a stroke, recording its start point for the first segment drawn
    ''' by MouseMove.
    ''' </summary>
    Private Sub PBX_MouseDown(sender As Object, e As MouseEventArgs) Handles PBX.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        drawOn = True
        drawX = e.X
        drawY = e.Y
        PBX.Cursor = Cursors.Cross
    End Sub

    Private Sub PBX_MouseUp(sender As Object, e As MouseEventArgs) Handles PBX.MouseUp
        If e.Button <> MouseButtons.Left Then Exit Sub
        drawOn = False
        PBX.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Each move while drawing paints a segment from the last point to the current one onto
    ''' bmpCorrente, then makes the current point the start of the next segment.
    ''' </summary>
    Private Sub PBX_MouseMove(sender As Object, e As MouseEventArgs) Handles PBX.MouseMove
        If drawOn = False Then Exit Sub

        Using g As Graphics = Graphics.FromImage(bmpCorrente)
            ' disegna
            g.DrawLine(P, drawX, drawY, e.X, e.Y)
        End Using
        ' trasforma il punto di fine in punto di inizio
        drawX = e.X
        drawY = e.Y
        ' aggiorna la picturebox
        PBX.Refresh()
        ' Any drawn segment counts as a signature, even a single short stroke.
        FirmaOK = True
    End Sub

    Private Sub PBX_Click(sender As Object, e As EventArgs) Handles PBX.Click

    End Sub

    ''' <summary>
    ''' Saves the current signature and document images as a new row for IDCliente, then resets the
    ''' form and reloads the list.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DocumentoOK() = True Then
            DATAOK = DateTimePicker1.Value.Date
            FIRMA = ConvertImgToBase64(bmpCorrente)
            DOCUMENTOF = ConvertImgToBase64(PictureBoxDocF.Image)
            DOCUMENTOR = ConvertImgToBase64(PictureBoxDocR.Image)
            '*****************************************
            'Apre la Connessione
            '*****************************************
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim strSQL As String
            Dim Command As OleDbCommand
            Dim DR As OleDbDataAdapter
            strSQL = "INSERT INTO FirmaFacile (IDCliente,DataScadenza,Firma,DocF,DocR) VALUES (?,?,?,?,?)"
            Command = New OleDbCommand(strSQL, objConnection)
            Command.Parameters.AddWithValue("@IDCliente", IDCliente)
            ' The expiry goes in as text, the first ten characters of the date's string form,
            ' matching the way CaricaDocumenti cuts the stored value back to ten characters.
            Command.Parameters.AddWithValue("@DataScadenza", DateTimePicker1.Value.Date.ToString.Substring(0, 10))
            ' LongVarWChar is used for the Base64 strings because they can be far longer than an
            ' ordinary text field.
            Command.Parameters.Add("@Firma", OleDbType.LongVarWChar).Value = FIRMA
            Command.Parameters.Add("@DocF", OleDbType.LongVarWChar).Value = DOCUMENTOF
            Command.Parameters.Add("@DocR", OleDbType.LongVarWChar).Value = DOCUMENTOR
            DR = Command.ExecuteScalar()
            '*****************************************
            'Chiude la Connessione
            '*****************************************
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Documenti Salvati.", MsgBoxStyle.Information)
            ' Clearing before reloading leaves the form ready for a new signature while the grid
            ' shows the row just added.
            CancellaTutto()
            CaricaDocumenti()
        End If
    End Sub
    ''' <summary>
    ''' Restores every input used by a save, including a fresh blank copy of the background for the
    ''' signature surface.
    ''' </summary>
    Private Sub CancellaTutto()
        DateTimePicker1.Value = Date.Today
        CheckBox3.Checked = False
        bmpCorrente = New Bitmap(bmpSfondo)
        PBX.Image = bmpCorrente
        FirmaOK = False
        PictureBoxDocF.Image = Nothing
        TextBoxDocF.Text = ""
        PictureBoxDocR.Image = Nothing
        TextBoxDocR.Text = ""
    End Sub
    ''' <summary>
    ''' Checks signature, expiry checkbox, front image and back image in that order; the first one
    ''' missing shows its message and returns False, so only one problem is reported per attempt.
    ''' </summary>
    Function DocumentoOK()
        If FirmaOK = False Then
            MsgBox("E' necessario inserire una Firma")
            Return False
        Else
            If CheckBox3.Checked = False Then
                MsgBox("E' necessario impostare una Data di Scadenza del Documento")
                Return False
            Else
                If IsNothing(PictureBoxDocF.Image) Then
                    MsgBox("E' necessario caricare il Fronte del documento")
                    Return False
                Else
                    If IsNothing(PictureBoxDocR.Image) Then
                        MsgBox("E' necessario caricare il Retro del documento")
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Clears only the signature, leaving the date and document images as they are.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        bmpCorrente = New Bitmap(bmpSfondo)
        PBX.Image = bmpCorrente
        FirmaOK = False
    End Sub
    ''' <summary>
    ''' Writes the image to imgtemp.jpg in the startup folder, replacing any earlier file, then
    ''' reads the bytes back and encodes them. Image.Save with only a path does not take its format
    ''' from the extension. If the file is not there afterwards the result is an empty string.
    ''' </summary>
    Function ConvertImgToBase64(Img As Image) As String
        Dim path As String = IO.Path.Combine(Application.StartupPath, "imgtemp.jpg")
        If File.Exists(path) Then
            File.Delete(path)
        End If
        Img.Save(path)
        Dim B64img As String = ""
        If My.Computer.FileSystem.FileExists(path) Then
            Using fs As New FileStream(path, FileMode.Open)
                Dim buffer As Byte()
                Dim reader As New BinaryReader(fs)
                buffer = reader.ReadBytes(CInt(fs.Length))
                B64img = Convert.ToBase64String(buffer)
                fs.Close()
            End Using
        End If
        Return B64img
    End Function
    ''' <summary>
    ''' Decodes Base64 text into an Image. Any space is first turned into '+', a character of the
    ''' Base64 alphabet. The MemoryStream is left open because an image loaded from a stream needs
    ''' that stream while it is in use.
    ''' </summary>
    Function Conevtritore64Img(base64string As String) As Image
        Dim Memstream As New MemoryStream
        Dim Temp = base64string.Replace(" ", "+")
        Dim byteImg As Byte()
        byteImg = Convert.FromBase64String(Temp)
        Memstream = New MemoryStream(byteImg)
        Dim Img As Image = Image.FromStream(Memstream)
        Return Img
    End Function

    ''' <summary>
    ''' Chooses the front image. If the dialog is cancelled, the path already in TextBoxDocF is
    ''' loaded again. An empty or unreadable path ends in the Catch, which clears both the path and
    ''' the picture.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        OpenFileDialog1.Filter = "File immagine (jpg)|*.jpg;*.jpeg|(bmp)|*.bmp|(png)|*.png"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBoxDocF.Text = OpenFileDialog1.FileName
        End If
        Try
            PictureBoxDocF.Load(TextBoxDocF.Text)

        Catch ex As Exception
            TextBoxDocF.Text = ""
            MsgBox("File Non valido", MsgBoxStyle.Critical)
            PictureBoxDocF.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as Button1_Click, for the back image.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        OpenFileDialog2.Filter = "File immagine (jpg)|*.jpg;*.jpeg|(bmp)|*.bmp|(png)|*.png"
        If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBoxDocR.Text = OpenFileDialog2.FileName
        End If
        Try
            PictureBoxDocR.Load(TextBoxDocR.Text)
        Catch ex As Exception
            TextBoxDocR.Text = ""
            MsgBox("File Non valido", MsgBoxStyle.Critical)
            PictureBoxDocR.Image = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors whether a front image path is set into CheckBox1, so every change to the path,
    ''' including a clear, updates the tick.
    ''' </summary>
    Private Sub TextBoxDocF_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDocF.TextChanged
        If TextBoxDocF.Text = "" Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same as above for the back image and CheckBox2.
    ''' </summary>
    Private Sub TextBoxDocR_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDocR.TextChanged
        If TextBoxDocR.Text = "" Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the front image; emptying the text box also unticks CheckBox1 through its
    ''' TextChanged handler.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        PictureBoxDocF.Image = Nothing
        TextBoxDocF.Text = ""
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        PictureBoxDocR.Image = Nothing
        TextBoxDocR.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the image with the system's default program by saving it to Temp.png first. Every
    ''' preview handler shares that file and overwrites it, and any error, such as no image being
    ''' loaded, is ignored.
    ''' </summary>
    Private Sub PictureBoxDocF_DoubleClick(sender As Object, e As EventArgs) Handles PictureBoxDocF.DoubleClick
        Try
            PictureBoxDocF.Image.Save(percorsoImgs & "Temp.png")
            Process.Start(percorsoImgs & "Temp.png")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBoxDocR_DoubleClick(sender As Object, e As EventArgs) Handles PictureBoxDocR.DoubleClick
        Try
            PictureBoxDocR.Image.Save(percorsoImgs & "Temp.png")
            Process.Start(percorsoImgs & "Temp.png")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Loads the double-clicked grid row into the preview area. Filling TextBoxIDdoc is what lets
    ''' Button5 delete that row.
    ''' </summary>
    Private Sub DataGridView1_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        TextBoxIDdoc.Text = DataGridView1(0, DataGridView1.CurrentRow.Index).Value
        ' The ten-character date string in the cell is converted to a Date for the picker.
        DateTimePicker2.Value = DataGridView1(1, DataGridView1.CurrentRow.Index).Value
        PictureBoxMiniFirma.Image = DataGridView1(2, DataGridView1.CurrentRow.Index).Value
        PictureBoxMiniDF.Image = DataGridView1(3, DataGridView1.CurrentRow.Index).Value
        PictureBoxMiniDR.Image = DataGridView1(4, DataGridView1.CurrentRow.Index).Value
        Beep()
    End Sub

    ''' <summary>
    ''' Like the document double-click handlers, this saves to the shared Temp.png and opens it,
    ''' ignoring errors.
    ''' </summary>
    Private Sub PictureBoxMiniFirma_Click(sender As Object, e As EventArgs) Handles PictureBoxMiniFirma.Click
        Try
            PictureBoxMiniFirma.Image.Save(percorsoImgs & "Temp.png")
            Process.Start(percorsoImgs & "Temp.png")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBoxMiniDF_Click(sender As Object, e As EventArgs) Handles PictureBoxMiniDF.Click
        Try
            PictureBoxMiniDF.Image.Save(percorsoImgs & "Temp.png")
            Process.Start(percorsoImgs & "Temp.png")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBoxMiniDR_Click(sender As Object, e As EventArgs) Handles PictureBoxMiniDR.Click
        Try
            PictureBoxMiniDR.Image.Save(percorsoImgs & "Temp.png")
            Process.Start(percorsoImgs & "Temp.png")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row whose ID was loaded into TextBoxIDdoc by a grid double-click, but only after
    ''' confirmation, then reloads the list. CaricaDocumenti empties TextBoxIDdoc, so another row
    ''' must be selected before a further delete.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If TextBoxIDdoc.Text <> "" Then
            If MsgBox("Sicuro di voler Eliminare la Documentazione Selezionata?", MsgBoxStyle.YesNo) = vbYes Then
                '*****************************************
                'Apre la Connessione
                '*****************************************
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim strSQL As Object
                Dim Command As OleDbCommand
                Dim DR As OleDbDataAdapter
                strSQL = "DELETE FROM FirmaFacile WHERE ID=?"
                Command = New OleDbCommand(strSQL, objConnection)
                ' The ID text is converted with CInt, so it must hold a whole number.
                Command.Parameters.AddWithValue("@ID", CInt(TextBoxIDdoc.Text))
                DR = Command.ExecuteScalar()
                '*****************************************
                'Chiude la Connessione
                '*****************************************
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                MsgBox("Documentazione Eliminata.", MsgBoxStyle.Information)
                CaricaDocumenti()
            End If
        Else
            MsgBox("NessunaDocumentazioneSelezionata.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database on request.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        CaricaDocumenti()
    End Sub
End Class
