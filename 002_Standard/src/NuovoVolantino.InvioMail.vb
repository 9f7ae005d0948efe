' Gathers contact email addresses into the clipboard, appends placeholder rows to two product
' grids, copies a chosen image into the program folder, reorders the grid of the flyer being
' modified, and draws the printed flyer pages. Every database step opens the shared objConnection
' only if it is closed and closes it again before returning. PrintPage runs once per page and
' carries its position from call to call in the form's paging values: STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe, RigheAssegnatePerPagina and RIGHEfatte. These must be
' set before printing starts, and the last page resets them. Clicking a picture checks a radio
' button, and that choice decides which background PrintPage draws.
Imports System.Data.OleDb
Partial Public Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one text of addresses, taking one per Anagrafica record: mail1 if it is not blank,
    ''' otherwise mail2. A record with both blank is counted as having no mail. Each address is
    ''' followed by "; ", and a line break is added after every fourth one, so five addresses give
    ''' "a; b; c; d; " then a new line and "e; ".
    ''' </summary>
    Private Sub MailLOC()
        'INVIO MAIL______________________________________________________________________
        Dim Filtro As String = ""
        Dim NumRigheArray As Integer = 100
        Dim Contatore As Integer = 0
        Dim Messaggio As String = ""
        Dim RtotalLoc As Integer = 0
        Dim RtotalLocM As Integer = 0
        Dim RtotalLocT As Integer = 0
        Dim RtotalSenzaMail As Integer = 0
        Dim s As String = ""

        ' The clipboard is emptied first, so when no address is found it is left empty instead of
        ' holding earlier content.
        Clipboard.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'CONTO QUANTI RECORD
        Dim StrSQL As Object
        Dim objCommand As Common.DbCommand
        Dim objReader As Common.DbDataReader
        Dim Ntotale As Integer
        StrSQL = "SELECT count(*) FROM Anagrafica"
        objCommand = Comando(StrSQL)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' This count sets how many times the second reader is advanced, one row per loop pass. It
        ' is also shown as the total number of contacts.
        Ntotale = objReader(0) ' CONTO QUANTI RECORD sono da inviare
        objReader.Close()
        RtotalLocT = Ntotale
        '___________________________________________________________________
        'SCORRO I RECORD PER RACCOGLIERE LE MAIL
        If Ntotale > 0 Then
            StrSQL = "SELECT ID,mail1,mail2 FROM Anagrafica ORDER BY ID"
            Dim objCommandMAIL As Common.DbCommand
            Dim objReaderMAIL As Common.DbDataReader
            objCommandMAIL = Comando(StrSQL)
            objReaderMAIL = objCommandMAIL.ExecuteReader
            Dim j As Integer = 0
            For j = 0 To Ntotale - 1
                objReaderMAIL.Read()
                Dim IDant As Integer
                IDant = objReaderMAIL(0)
                ' ToString turns a database null into an empty string, so a null mail1 also falls
                ' through to mail2. TrimStart and TrimEnd with " " remove only spaces, not other
                ' whitespace.
                s = objReaderMAIL(1).ToString.TrimEnd(" ").TrimStart(" ")
                If s = "" Then
                    s = objReaderMAIL(2).ToString.TrimEnd(" ").TrimStart(" ")
                End If
                If s = "" Then
                    RtotalSenzaMail = RtotalSenzaMail + 1
                Else
                    Messaggio = Messaggio & s & "; "
                    RtotalLoc = RtotalLoc + 1
                    ' RtotalLoc counts addresses only on the current line and goes back to 0 after
                    ' each break, while RtotalLocM keeps the running total reported at the end.
                    If RtotalLoc = 4 Then
                        Messaggio = Messaggio & vbCrLf
                        RtotalLoc = 0
                    End If
                    RtotalLocM = RtotalLocM + 1
                End If
            Next
            objReaderMAIL.Close()
            '___________________________________________________________________
            'COPIO I DATI NELLA CLIPBOARD
            If Messaggio <> "" Then
                Clipboard.SetText(Messaggio)
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The summary is shown even when the table is empty or no address was found, so all three
        ' totals can read 0.
        MsgBox("Email copiate nella Clipboard!" & Chr(13) & "Totale contatti:" & RtotalLocT & ". totoale mail:" & RtotalLocM & ". totale privi di mail:" & RtotalSenzaMail & "." & Chr(13) & Chr(13) & "Incollare (Ctrl+V) in Ccn", MsgBoxStyle.Information)
        '_________________________________________________________________
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        InserisciVuoto()
    End Sub

    ''' <summary>
    ''' Appends one placeholder row covering columns 0 to 24. Column 2 holds the marker "VUOTO", and
    ''' column 1 holds the new row's 1-based position taken from Rows.Count after the add. For
    ''' example, a grid with 3 rows gets a fourth row with "4". Columns 0, 10, 11 and 17 get "0",
    ''' and every other column gets an empty string. When a row with this marker is reached in
    ''' DataGridView7, PrintPage draws nothing for it but still counts it.
    ''' </summary>
    Private Sub InserisciVuoto()
        DataGridView2.Rows.Add(1)
        DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = "0"
        DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = DataGridView2.Rows.Count.ToString
        DataGridView2.Item(3, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(2, DataGridView2.Rows.Count - 1).Value = "VUOTO"
        DataGridView2.Item(4, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(5, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(6, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(7, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(8, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(9, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(10, DataGridView2.Rows.Count - 1).Value = "0"
        DataGridView2.Item(11, DataGridView2.Rows.Count - 1).Value = "0"
        DataGridView2.Item(12, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(13, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(14, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(15, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(16, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(17, DataGridView2.Rows.Count - 1).Value = "0"
        DataGridView2.Item(18, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(19, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(20, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(21, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(22, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(23, DataGridView2.Rows.Count - 1).Value = ""
        DataGridView2.Item(24, DataGridView2.Rows.Count - 1).Value = ""
    End Sub


    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        InserisciVuotoMod()
    End Sub

    ''' <summary>
    ''' Works the same as InserisciVuoto, but on DataGridView5, the grid whose rows Button16 moves.
    ''' </summary>
    Private Sub InserisciVuotoMod()
        DataGridView5.Rows.Add(1)
        DataGridView5.Item(0, DataGridView5.Rows.Count - 1).Value = "0"
        DataGridView5.Item(1, DataGridView5.Rows.Count - 1).Value = DataGridView5.Rows.Count.ToString
        DataGridView5.Item(3, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(2, DataGridView5.Rows.Count - 1).Value = "VUOTO"
        DataGridView5.Item(4, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(5, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(6, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(7, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(8, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(9, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(10, DataGridView5.Rows.Count - 1).Value = "0"
        DataGridView5.Item(11, DataGridView5.Rows.Count - 1).Value = "0"
        DataGridView5.Item(12, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(13, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(14, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(15, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(16, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(17, DataGridView5.Rows.Count - 1).Value = "0"
        DataGridView5.Item(18, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(19, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(20, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(21, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(22, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(23, DataGridView5.Rows.Count - 1).Value = ""
        DataGridView5.Item(24, DataGridView5.Rows.Count - 1).Value = ""
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        OpenFileDialog1.Filter = "File (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The file keeps its own name and is placed in the program's startup folder,
            ' overwriting any file already there with that name.
            Dim Destinazione As String = Application.StartupPath & "\" & OpenFileDialog1.SafeFileName
            ' The paths are compared in full and without regard to case, so picking a file that is
            ' already in the startup folder skips the copy instead of copying a file onto itself.
            If Not String.Equals(System.IO.Path.GetFullPath(OpenFileDialog1.FileName), System.IO.Path.GetFullPath(Destinazione), StringComparison.OrdinalIgnoreCase) Then
                System.IO.File.Copy(OpenFileDialog1.FileName, Destinazione, True)
            End If
            Try
                ' The picture is loaded from the copy, not the original. If loading fails, the box
                ' shows its InitialImage.
                PictureBox16.Load(Application.StartupPath & "\" & OpenFileDialog1.SafeFileName)
            Catch ex As Exception
                PictureBox16.Image = PictureBox16.InitialImage
            End Try
        End If
        OpenFileDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Selecting RadioButton8 makes PrintPage use the image in PictureBox16 as the page background.
    ''' </summary>
    Private Sub PictureBox16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox16.Click
        RadioButton8.Checked = True
    End Sub

    ''' <summary>
    ''' Draws one flyer page each time it is called. First comes a header from the first DatiFatture
    ''' row: column 10 is read as a logo file path and column 1 as the name shown in blue. Then the
    ''' grid rows that belong to this page are drawn, and finally HasMorePages is set and the paging
    ''' values move on.
    ''' </summary>
    Private Sub PrintDocument4_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument4.PrintPage
        Dim LineSpace As Integer = 0
        Dim font As New Font("Arial", 5, FontStyle.Bold)
        Dim fontINTESTAZIONE12 As New Font("Arial", 8, FontStyle.Bold)
        Dim fontINTESTAZIONE10 As New Font("Arial", 10, FontStyle.Bold)
        Dim fontINTESTAZIONE11 As New Font("Arial", 11, FontStyle.Bold)
        Dim fontINTESTAZIONE As New Font("Arial", 12, FontStyle.Bold)
        Dim fontDESCRIZIONE As New Font("Arial", 16, FontStyle.Bold)
        Dim fontSERIE As New Font("Arial", 7, FontStyle.Bold)
        Dim f As New Font("Arial", 24, FontStyle.Bold)

        Dim i As Integer = 0
        Dim logoazienda As String
        Dim y1 As Integer = 205

        'INTESTAZIONE___________________________________________
        Dim sqlstring As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlstring = "Select * FROM DatiFatture"
        Dim comando As Common.DbCommand = Me.Comando(sqlstring)
        Dim reader As Common.DbDataReader = comando.ExecuteReader()
        Dim HasRow As Boolean = reader.Read()

        logoazienda = ""
        ' Reading column 10 throws when the query returned no row, so the logo path falls back to
        ' an empty string and the logo is skipped.
        Try
            logoazienda = reader.Item(10).ToString
        Catch ex As Exception
            logoazienda = ""
        End Try
        Dim ANameText As String
        ' If the file exists, the path came from a real row, so reading column 1 without checking
        ' HasRow is covered. The Using block releases the image file once it has been drawn.
        If System.IO.File.Exists(logoazienda) Then
            Using logo As Image = Image.FromFile(logoazienda)
                e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            End Using
            ANameText = reader.Item(1).ToString
            ' Centring is estimated at about 18 units per character around x 600. A 10-character
            ' name starts at 600 - 10/2*18 = 510.
            e.Graphics.DrawString(ANameText, f, Brushes.Blue, 600 - (ANameText.Length / 2) * 18, 20)
            ' Only the first ten characters of the date's text are kept. With a dd/MM/yyyy culture
            ' that is the date without the time.
            e.Graphics.DrawString("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10), f, Brushes.Red, 600 - ("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10)).Length / 2 * 18, 60)
        Else
            ANameText = If(HasRow, reader.Item(1).ToString, "")
            e.Graphics.DrawString(ANameText, f, Brushes.Blue, 600 - (ANameText.Length / 2) * 18, 20)
            e.Graphics.DrawString("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10), f, Brushes.Red, 600 - ("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10)).Length / 2 * 18, 60)
        End If
        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '_______________________________________
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        Dim c As Integer = 0
        For i = STARTC To ENDC - 1
            ' Once RIGHEfatte reaches NumeroRighe, the remaining indexes in the range are not
            ' drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' c is set to 1 for every row, so all rows on one page use the same coordinates:
                ' the banner at y 150–200 and the images at y 250.
                c = 1
                If DataGridView7.Item(2, i).Value.ToString <> "VUOTO" Then
                    Try
                        ' The product image path is read from column 23. If it cannot be loaded,
                        ' the box's InitialImage is drawn in its place.
                        PictureBox10.Load(DataGridView7.Item(23, i).Value.ToString)
                    Catch ex As Exception
                        PictureBox10.Image = PictureBox10.InitialImage
                    End Try
                    ' Each checked button among RadioButton4 to RadioButton8 draws its matching
                    ' picture box's image at x 50, y 250, size 520×520. Any other radio button
                    ' draws no background here.
                    If RadioButton6.Checked Then
                        e.Graphics.DrawImage(PictureBox7.Image, 50, 250 * c, 520, 520) 'LOGO, X, Y, LARGHEZZA, ALTEZZA
                    End If
                    If RadioButton5.Checked Then
                        e.Graphics.DrawImage(PictureBox6.Image, 50, 250 * c, 520, 520) 'LOGO, X, Y, LARGHEZZA, ALTEZZA
                    End If
                    If RadioButton4.Checked Then
                        e.Graphics.DrawImage(PictureBox5.Image, 50, 250 * c, 520, 520) 'LOGO, X, Y, LARGHEZZA, ALTEZZA
                    End If
                    If RadioButton7.Checked Then
                        e.Graphics.DrawImage(PictureBox8.Image, 50, 250 * c, 520, 520) 'LOGO, X, Y, LARGHEZZA, ALTEZZA
                    End If
                    If RadioButton8.Checked Then
                        e.Graphics.DrawImage(PictureBox16.Image, 50, 250 * c, 520, 520) 'LOGO, X, Y, LARGHEZZA, ALTEZZA
                    End If
                    ' The blue banner is filled before the title so that the white title text
                    ' stays readable on top of it.
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Blue, 0, 200 * c - 50, 1200, 50)
                    e.Graphics.DrawImage(PictureBox10.Image, 600, 250 * c, 520, 520)
                    e.Graphics.DrawString(DataGridView7.Item(4, i).Value, f, Brushes.White, 600 - (DataGridView7.Item(4, i).Value.ToString.Length / 2 * 18), 200 * c - 45) 'TITOLO
                    ' Columns 5 to 10 are drawn in order as description, code, brand, dimensions,
                    ' pack and price. The lines are 80 units apart from y 250+100 onward, and the
                    ' price is shown in red at x 450.
                    e.Graphics.DrawString(DataGridView7.Item(5, i).Value, f, Brushes.Blue, 90, 250 * c - 40) 'DESCRIZIONE
                    e.Graphics.DrawString("Cod." & DataGridView7.Item(6, i).Value, f, Brushes.Black, 90, 250 * c + 100) 'CODICE
                    e.Graphics.DrawString(DataGridView7.Item(7, i).Value, f, Brushes.Black, 90, 250 * c + 180) 'MARCA
                    e.Graphics.DrawString(DataGridView7.Item(8, i).Value, f, Brushes.Black, 90, 250 * c + 260) 'DIMENSIONI
                    e.Graphics.DrawString(DataGridView7.Item(9, i).Value, f, Brushes.Black, 90, 250 * c + 340) 'CONF
                    e.Graphics.DrawString("Offerta €", f, Brushes.Black, 300, 250 * c + 400) 'ETICHETTA PREZZO
                    e.Graphics.DrawString(DataGridView7.Item(10, i).Value, f, Brushes.Red, 450, 250 * c + 400) 'PREZZO
                End If
                ' Placeholder rows count here as well, so they use up a place on the page even
                ' though nothing is drawn for them.
                RIGHEfatte = RIGHEfatte + 1
            End If
        Next
        ' The demo image is drawn last, so it covers everything else on the page.
        If Principale.TextBoxDEMO.Text = "1" Then
            e.Graphics.DrawImage(ArcImg.PictureBoxDEMO.Image, 10, 10, 1100, 700)
        End If

        ' The check uses the page number before it is increased. When it reaches NumPagine,
        ' printing stops and the paging values are reset: NumPagine becomes DataGridView7's row
        ' count, so the next print starts from the top.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 1
            NumPagine = DataGridView7.Rows.Count
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            ' Setting HasMorePages to True makes the print system call this handler again for the
            ' next page.
            NumPagParziale = NumPagParziale + 1
        End If
        ' All fonts are created again on every page and released here, so they are never carried
        ' across calls.
        font.Dispose()
        fontINTESTAZIONE12.Dispose()
        fontINTESTAZIONE10.Dispose()
        fontINTESTAZIONE11.Dispose()
        fontINTESTAZIONE.Dispose()
        fontDESCRIZIONE.Dispose()
        fontSERIE.Dispose()
        f.Dispose()
    End Sub


    ''' <summary>
    ''' The picture and radio-button numbers do not line up. PictureBox9 checks RadioButton9,
    ''' PictureBox2 to PictureBox8 check RadioButton1 to RadioButton7, and PictureBox16 checks
    ''' RadioButton8.
    ''' </summary>
    Private Sub PictureBox9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox9.Click
        RadioButton9.Checked = True
    End Sub

    ' Each layout's picture selects its layout, as PictureBox9 does.
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        RadioButton1.Checked = True
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        RadioButton2.Checked = True
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        RadioButton3.Checked = True
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        RadioButton4.Checked = True
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        RadioButton5.Checked = True
    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        RadioButton6.Checked = True
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        RadioButton7.Checked = True
    End Sub

    ''' <summary>
    ''' Runs the address export into the clipboard.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        MailLOC()
    End Sub

    ' Moves the selected row of the flyer being modified down one place, as Button17 moves it up.
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Nothing happens when no row is current or the current row is already last, because there
        ' is no row below it to swap with.
        If DataGridView5.CurrentRow Is Nothing OrElse DataGridView5.CurrentRow.Index = DataGridView5.Rows.Count - 1 Then Exit Sub
        Dim Riga As Integer = DataGridView5.CurrentRow.Index
        ' All 25 columns are swapped value by value, so the two rows change places in full.
        For c As Integer = 0 To 24
            Dim Valore As Object = DataGridView5.Item(c, Riga).Value
            DataGridView5.Item(c, Riga).Value = DataGridView5.Item(c, Riga + 1).Value
            DataGridView5.Item(c, Riga + 1).Value = Valore
        Next
        ' The position column is then rewritten so that it follows the place, not the content.
        ' Moving row index 2 down sets column 1 to 3 on that row and to 4 on the row below.
        DataGridView5.Item(1, Riga).Value = Riga + 1
        DataGridView5.Item(1, Riga + 1).Value = Riga + 2
        ' The current cell follows the moved row, so pressing the button again keeps moving the
        ' same row down.
        DataGridView5.CurrentCell = DataGridView5.Item(0, Riga + 1)
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub
End Class
