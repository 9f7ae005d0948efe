' Saves a flyer and its product rows to the database and prints a preview of a flyer one page at a
' time. SalvaVolantino finds a free protocol number, inserts one header row into VolantiniTot,
' then one ContenutoVolantini row for each DataGridView2 row. It writes literal SQL on an OleDb
' connection and "?" placeholders on any other connection. Button10 calls AnteprimaStampa, which
' sets the row count, page count and rows per page from the chosen layout and opens the matching
' preview dialog. PrintDocument1_PrintPage draws one page per call, advancing STARTC, ENDC,
' NumPagParziale and RIGHEfatte between calls, and resets them after the last page.
Imports System.IO

Partial Public Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of DataGridView7 rows to print, set by AnteprimaStampa and set again after the last
    ''' printed page.
    ''' </summary>
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' Page count for the current print run; PrintDocument1_PrintPage stops asking for pages once
    ''' NumPagParziale reaches it.
    ''' </summary>
    Dim NumPagine As Integer

    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Source of the rows drawn on the printed pages: one grid row fills one three-product band.
    ''' </summary>
    Friend WithEvents DataGridView7 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Its date is drawn in the page header as the offer's end date.
    ''' </summary>
    Friend WithEvents DateTimePicker9 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Writes the form's header and every DataGridView2 row in a single open-close span of the
    ''' shared connection. No transaction is opened, so rows written before a failure stay in the
    ''' tables. After an exception the connection is closed and the confirmation message is skipped.
    ''' </summary>
    Private Sub SalvaVolantino()

        Dim myCommand, myCmnd As Common.DbCommand
        Dim myDataAdapter As OleDb.OleDbDataAdapter
        ' Month first, then day and year, with no zero padding, so the value fits the #...# date
        ' literals of the OleDb branch.
        Dim Dateval1 As String = CStr(DateTimePicker1.Value.Date.Month) + "/" + CStr(DateTimePicker1.Value.Date.Day) + "/" + CStr(DateTimePicker1.Value.Date.Year)
        Dim DateVal2 As String = CStr(DateTimePicker2.Value.Date.Month) + "/" + CStr(DateTimePicker2.Value.Date.Day) + "/" + CStr(DateTimePicker2.Value.Date.Year)
        Dim myStr, Prtc As String
        Dim SqlCont As String
        Dim ret As Integer


        ' The typed protocol is the starting candidate. It has to parse as a number whenever it is
        ' already taken, because the loop below adds one to it.
        Prtc = TextBox2.Text

        ' The connection is closed again at the end, after all inserts, or when an exception
        ' stops them.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
' Counts the rows that already use the candidate protocol. While that count is above zero the
' candidate goes up by one and the query runs again, so the saved protocol is the first free
' number at or above the typed one. Example: if 41 is typed and both 41 and 42 exist, 43 is used.
FNDNP:  myStr = "SELECT count(*) FROM VolantiniTot WHERE Protocollo=?"
        myCmnd = Comando(myStr, Prtc)

        ' The reader is closed before the next command runs on the same connection.
        Dim dr As Common.DbDataReader = myCmnd.ExecuteReader
        dr.Read()
        ret = CInt(dr.Item(0))
        dr.Close()

        If ret > 0 Then
            ' Int drops any leading zeros, so "007" becomes "8" after one step.
            Prtc = (Int(Prtc) + 1).ToString
            GoTo FNDNP
        End If

        myStr = "INSERT INTO VolantiniTot (Protocollo,nome,codice,Titolo,Data1,Validità,noteO)"
        ' Access-style SQL: text values are put inline with single quotes doubled, and dates are
        ' put inline between # marks.
        If TypeOf objConnection Is OleDb.OleDbConnection Then
            myStr += " VALUES "
            myStr += "('" & Prtc.Replace("'", "''") & "','" & TextBox3.Text.Replace("'", "''") & "','" & TextBox4.Text.Replace("'", "''") & "','" & TextBox14.Text.Replace("'", "''") & "',"
            myStr += "#" & Dateval1 & "#,#" & DateVal2 & "#,'" & TextBox5.Text.Replace("'", "''") & "')"
            myCommand = NuovoComando(objConnection, myStr)
        Else
            ' The MySQL server reads no #date# literal nor a price written "2,5": the values go as parameters.
            myCommand = Comando(myStr & " VALUES (?,?,?,?,?,?,?)", Prtc, TextBox3.Text, TextBox4.Text, TextBox14.Text, DateTimePicker1.Value.Date, DateTimePicker2.Value.Date, TextBox5.Text)
        End If
        ' ExecuteScalar runs the header INSERT.
        myDataAdapter = CType(myCommand.ExecuteScalar(), OleDb.OleDbDataAdapter)

        ' Each grid row becomes one ContenutoVolantini row carrying the same protocol. Every cell
        ' read below must hold a value, because ToString is called on it. A Nothing cell throws,
        ' which stops the loop with the earlier rows already saved.
        For i As Integer = 0 To DataGridView2.Rows.Count - 1

            Dim TITT1, TITT2, TITT3, Codice3, NOTE1, NOTE2, NOTE3 As String


            ' Every text cell has its single quotes doubled so it stays inside its quoted literal
            ' in the OleDb statement.
            Codice3 = DataGridView2.Item(2, i).Value.ToString.Replace("'", "''")

            TITT1 = DataGridView2.Item(4, i).Value.ToString.Replace("'", "''")
            NOTE1 = DataGridView2.Item(5, i).Value.ToString.Replace("'", "''")
            TITT2 = DataGridView2.Item(6, i).Value.ToString.Replace("'", "''")
            NOTE2 = DataGridView2.Item(7, i).Value.ToString.Replace("'", "''")
            NOTE3 = DataGridView2.Item(8, i).Value.ToString.Replace("'", "''")
            TITT3 = DataGridView2.Item(9, i).Value.ToString.Replace("'", "''")
            ' The price cell is converted to Double implicitly; a cell that cannot be read as a
            ' number throws here.
            Dim Prz1 As Double = DataGridView2.Item(10, i).Value

            ' The second product takes its columns in descending order, 16 down to 11, and the
            ' third product uses 22 down to 17.
            Dim Immagine3 As String = DataGridView2.Item(16, i).Value.ToString.Replace("'", "''")
            Dim NOTE1ter As String = DataGridView2.Item(15, i).Value.ToString.Replace("'", "''")
            Dim NOTE2ter As String = DataGridView2.Item(14, i).Value.ToString.Replace("'", "''")
            Dim NOTE3ter As String = DataGridView2.Item(13, i).Value.ToString.Replace("'", "''")
            Dim TITT3ter As String = DataGridView2.Item(12, i).Value.ToString.Replace("'", "''")
            Dim Prz2 As Double = DataGridView2.Item(11, i).Value

            Dim Immagine4 As String = DataGridView2.Item(22, i).Value.ToString.Replace("'", "''")
            Dim NOTE1pol As String = DataGridView2.Item(21, i).Value.ToString.Replace("'", "''")
            Dim NOTE2pol As String = DataGridView2.Item(20, i).Value.ToString.Replace("'", "''")
            Dim NOTE3pol As String = DataGridView2.Item(19, i).Value.ToString.Replace("'", "''")
            Dim TITT3pol As String = DataGridView2.Item(18, i).Value.ToString.Replace("'", "''")
            Dim Prz3 As Double = DataGridView2.Item(17, i).Value

            Dim Immagine1 As String = DataGridView2.Item(23, i).Value.ToString.Replace("'", "''")
            Dim Immagine2 As String = DataGridView2.Item(24, i).Value.ToString.Replace("'", "''")

            ' The 23 target columns are matched by position to grid columns 2, 4 to 10, 16 down to
            ' 11, 22 down to 17, 23, 24, and then the protocol. The parameter branch below uses
            ' the same order.
            SqlCont = "INSERT INTO ContenutoVolantini (CodiceOfferta,Titolo,"
            SqlCont += "Titolo1,Codice1,riga11,riga12,riga13,prezz1,"
            SqlCont += "Titolo2,Codice2,riga21,riga22,riga23,prezz2,"
            SqlCont += "Titolo3,Codice3,riga31,riga32,riga33,prezz3,"
            SqlCont += "img,noteO,Protocollo)"
            SqlCont += " VALUES "
            SqlCont += "('" & Codice3 & "','" & TITT1 & "',"
            ' Prices are put into quoted text using the current culture's number format.
            SqlCont += "'" & NOTE1 & "','" & TITT2 & "','" & NOTE2 & "','" & NOTE3 & "','" & TITT3 & "','" & Prz1 & "',"

            SqlCont += "'" & Immagine3 & "','" & NOTE1ter & "','" & NOTE2ter & "','" & NOTE3ter & "','" & TITT3ter & "','" & Prz2 & "',"
            SqlCont += "'" & Immagine4 & "','" & NOTE1pol & "','" & NOTE2pol & "','" & NOTE3pol & "','" & TITT3pol & "','" & Prz3 & "',"

            SqlCont += "'" & Immagine1 & "','" & Immagine2 & "','" & Prtc.Replace("'", "''") & "')"

            If TypeOf objConnection Is OleDb.OleDbConnection Then
                myCmnd = NuovoComando(objConnection, SqlCont)
            Else
                Dim Valori As New List(Of Object)
                ' Lists the grid columns in the order of the INSERT's column list. Columns 10, 11
                ' and 17 are prices and are passed as Double; all the others are passed as text.
                ' With the protocol added this gives 23 values, one for each target column.
                For Each c As Integer In {2, 4, 5, 6, 7, 8, 9, 10, 16, 15, 14, 13, 12, 11, 22, 21, 20, 19, 18, 17, 23, 24}
                    Valori.Add(If(c = 10 OrElse c = 11 OrElse c = 17, CObj(CDbl(DataGridView2.Item(c, i).Value)), DataGridView2.Item(c, i).Value.ToString))
                Next
                Valori.Add(Prtc)
                ' Keeps the column list by cutting the SQL at " VALUES ", then appends one "?" for
                ' each value, which makes 23 placeholders.
                myCmnd = Comando(SqlCont.Remove(SqlCont.IndexOf(" VALUES ")) & " VALUES (" & String.Join(",", Enumerable.Repeat("?", Valori.Count)) & ")", Valori.ToArray())
            End If
            myDataAdapter = CType(myCmnd.ExecuteScalar(), OleDb.OleDbDataAdapter)

        Next

        Finally
            ' Runs whether the loop ends normally or throws, so the connection is never left open
            ' by this method.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
        ' Reached only when every insert succeeded.
        MsgBox("Volantino Salvato", vbInformation)

    End Sub

    ''' <summary>
    ''' Prints only when DataGridView7 has at least one row to draw.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If DataGridView7.RowCount > 0 Then
            AnteprimaStampa()
        Else
            MsgBox("Per stampare selezionare un volantino!", vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Sets the page plan from the checked layout button and opens that layout's own document and
    ''' preview dialog. The print handler reads NumeroRighe, NumPagine and RigheAssegnatePerPagina.
    ''' </summary>
    Private Sub AnteprimaStampa()
        If DataGridView7.Rows.Count = 0 Then
            ' With an empty grid the plan is one page and no rows.
            NumPagine = 1
            NumeroRighe = 0
        Else
            If RadioButton1.Checked = True Then
                NumeroRighe = DataGridView7.Rows.Count
                ' Rounds the page count up to a whole page. Example: 7 rows give 7/3 = 2.33, minus
                ' 0.01 plus 1 is 3.32, so 3 pages; 6 rows give 2.99, so 2 pages. The 0.01 keeps an
                ' exact multiple from adding an extra empty page.
                NumPagine = Int(1 + (DataGridView7.Rows.Count / 3 - 0.01))
                RigheAssegnatePerPagina = 3
            End If
            If RadioButton2.Checked = True Then
                NumeroRighe = DataGridView7.Rows.Count
                NumPagine = Int(1 + (DataGridView7.Rows.Count / 10 - 0.01))
                RigheAssegnatePerPagina = 10
            End If
            If RadioButton3.Checked = True Then
                NumeroRighe = DataGridView7.Rows.Count
                NumPagine = Int(1 + (DataGridView7.Rows.Count / 8 - 0.01))
                RigheAssegnatePerPagina = 8
            End If
            ' One row per page, so the page count equals the row count.
            If RadioButton9.Checked = True Then
                NumeroRighe = DataGridView7.Rows.Count
                NumPagine = DataGridView7.Rows.Count
                RigheAssegnatePerPagina = 1
            End If
        End If

        ' Each layout has its own PrintDocument and PrintPreviewDialog. The second and fourth
        ' layouts are switched to landscape. A non-empty printer name in Principale.TextBox8
        ' replaces the document's printer; otherwise the printer settings are left unchanged.
        If RadioButton1.Checked = True Then
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()
        End If
        If RadioButton2.Checked = True Then
            PrintDocument2.DefaultPageSettings.Landscape = True
            PrintPreviewDialog2 = New PrintPreviewDialog()
            PrintPreviewDialog2.Document = PrintDocument2
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog2.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog2.ShowDialog()
        End If
        If RadioButton3.Checked = True Then
            PrintPreviewDialog3 = New PrintPreviewDialog()
            PrintPreviewDialog3.Document = PrintDocument3
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog3.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog3.ShowDialog()
        End If
        If RadioButton9.Checked = True Then
            PrintDocument4.DefaultPageSettings.Landscape = True
            PrintPreviewDialog4 = New PrintPreviewDialog()
            PrintPreviewDialog4.Document = PrintDocument4
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog4.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog4.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Called once per page for as long as HasMorePages is set to True. It draws the company
    ''' header, then the current page's slice of DataGridView7 rows, each as a band of three product
    ''' boxes 300 units high.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim count As Integer = 0
        Dim pref As Font = New Font("Arial", 5, FontStyle.Bold)
        Dim pref1 As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim pref2 As Font = New Font("Arial", 10, FontStyle.Bold)
        Dim pref3 As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim pref4 As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim pref5 As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim pref6 As Font = New Font("Arial", 7, FontStyle.Bold)
        Dim pref7 As Font = New Font("Arial", 24, FontStyle.Bold)
        Dim myCommand As Common.DbCommand
        Dim myDataReader As Common.DbDataReader
        Dim RigaCorrente As Integer

        Dim str As String

        Dim NOME As String

        RigaCorrente = 0

        Dim y As Integer = 205

        Dim Path As String

        Dim a As Integer

        a = 0

        ' The first DatiFatture row supplies the logo path from column 10 and the company name
        ' from column 1.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        str = "Select * FROM DatiFatture"
        myCommand = Comando(str)
        myDataReader = myCommand.ExecuteReader

        Dim HasRow As Boolean = myDataReader.Read()
        Path = ""
        ' On an empty table, reading column 10 fails. Path then stays empty, File.Exists returns
        ' False, and the name falls back to an empty string.
        Try
            Path = myDataReader.Item(10).ToString
        Catch ex As Exception
            Path = ""
        End Try

        If File.Exists(Path) Then
            Using logo As Image = Bitmap.FromFile(Path)
                e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            End Using
            ' A row exists here, since column 10 was read from it.
            NOME = myDataReader.Item(1).ToString
            e.Graphics.DrawString(NOME, pref7, Brushes.Blue, 250, 30)
            ' Centres the validity line near x = 450, counting 18 units per character. The fixed
            ' text is 23 characters plus 10 from the date, so 33 characters give 450 - 16.5*18 =
            ' 153. Substring needs the date's text to be at least 10 characters long.
            e.Graphics.DrawString("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10), pref7, Brushes.Red, 450 - (("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10)).Length / 2) * 18, 130)
        Else
            NOME = If(HasRow, myDataReader.Item(1).ToString, "")
            e.Graphics.DrawString(NOME, pref7, Brushes.Blue, 250, 30)
            e.Graphics.DrawString("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10), pref7, Brushes.Red, 450 - (("Offerta valida fino al " & DateTimePicker9.Value.Date.ToString.Substring(0, 10)).Length / 2) * 18, 130)
        End If

        myDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Moves the row window forward by one page. Example: 7 rows at 3 per page give rows 0-2,
        ' then 3-5, and on the last page ENDC jumps to NumeroRighe, so that page covers only row
        ' 6.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        For i As Integer = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows handled so far in the run, which stops drawing past
            ' NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Turns the row index into a slot numbered from 1 to 3 on the page, using a fixed
                ' 3 rows per page. Example: row 4 on page 2 gives 4 + 1 - 3 = 2, so that band
                ' draws near y = 600.
                RigaCorrente = i + 1 - ((NumPagParziale - 1) * 3)
                ' Rows marked "VUOTO" draw nothing, but they still count toward RIGHEfatte, so
                ' their slot stays blank.
                If DataGridView7.Item(2, i).Value.ToString <> "VUOTO" Then

                    Try
                        ' Column 23 holds the image path. If it cannot be loaded, the picture
                        ' box's InitialImage is drawn instead.
                        PictureBox10.Load(DataGridView7.Item(23, i).Value.ToString)
                    Catch ex As Exception
                        PictureBox10.Image = PictureBox10.InitialImage
                    End Try

                    ' The checked frame button picks the image drawn behind all three product
                    ' boxes, at x = 200, 400 and 600.
                    If RadioButton6.Checked = True Then
                        e.Graphics.DrawImage(PictureBox7.Image, 200, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox7.Image, 400, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox7.Image, 600, 300 * RigaCorrente + 5, 200, 200)
                    End If
                    If RadioButton5.Checked = True Then
                        e.Graphics.DrawImage(PictureBox6.Image, 200, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox6.Image, 400, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox6.Image, 600, 300 * RigaCorrente + 5, 200, 200)
                    End If
                    If RadioButton4.Checked = True Then
                        e.Graphics.DrawImage(PictureBox5.Image, 200, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox5.Image, 400, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox5.Image, 600, 300 * RigaCorrente + 5, 200, 200)
                    End If
                    If RadioButton7.Checked = True Then
                        e.Graphics.DrawImage(PictureBox8.Image, 200, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox8.Image, 400, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox8.Image, 600, 300 * RigaCorrente + 5, 200, 200)
                    End If
                    If RadioButton8.Checked = True Then
                        e.Graphics.DrawImage(PictureBox16.Image, 200, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox16.Image, 400, 300 * RigaCorrente + 5, 200, 200)
                        e.Graphics.DrawImage(PictureBox16.Image, 600, 300 * RigaCorrente + 5, 200, 200)
                    End If

                    ' Blue title bars sit just above each box. The white titles drawn below fall
                    ' on top of them.
                    e.Graphics.FillRectangle(Brushes.Blue, 205, (300 * RigaCorrente) - 29, 190, 32)
                    e.Graphics.FillRectangle(Brushes.Blue, 405, (300 * RigaCorrente) - 29, 190, 32)
                    e.Graphics.FillRectangle(Brushes.Blue, 605, (300 * RigaCorrente) - 29, 190, 32)

                    e.Graphics.DrawImage(PictureBox10.Image, 20, 300 * RigaCorrente + 20, 160, 160) 'immagine

                    ' The band's heading from column 4 is drawn 70 units above its slot position.
                    e.Graphics.DrawString(DataGridView7.Item(4, i).Value, pref7, Brushes.Blue, 10, 300 * RigaCorrente - 70)

                    ' Title size follows the length of column 5: over 40 characters gets 5 pt, 21
                    ' to 40 gets 8 pt, and anything shorter gets 10 pt. The second and third boxes
                    ' also take their size from column 5's length.
                    If DataGridView7.Item(5, i).Value.ToString.Length > 20 Then
                        If DataGridView7.Item(5, i).Value.ToString.Length > 40 Then
                            e.Graphics.DrawString(DataGridView7.Item(5, i).Value, pref, Brushes.White, 210, 300 * RigaCorrente - 25)
                        Else
                            e.Graphics.DrawString(DataGridView7.Item(5, i).Value, pref1, Brushes.White, 210, 300 * RigaCorrente - 25)
                        End If
                    Else
                        e.Graphics.DrawString(DataGridView7.Item(5, i).Value, pref2, Brushes.White, 210, 300 * RigaCorrente - 25)
                    End If

                    ' The first box shows the code and lines from columns 6 to 9 and the price
                    ' from column 10.
                    e.Graphics.DrawString("Cod." & DataGridView7.Item(6, i).Value, pref2, Brushes.Black, 220, 300 * RigaCorrente + 40)
                    e.Graphics.DrawString(DataGridView7.Item(7, i).Value, pref2, Brushes.Black, 220, 300 * RigaCorrente + 80)
                    e.Graphics.DrawString(DataGridView7.Item(8, i).Value, pref2, Brushes.Black, 220, 300 * RigaCorrente + 105)
                    e.Graphics.DrawString(DataGridView7.Item(9, i).Value, pref2, Brushes.Black, 220, 300 * RigaCorrente + 130)

                    e.Graphics.DrawString("Offerta €", pref2, Brushes.Black, 255, 300 * RigaCorrente + 155)
                    e.Graphics.DrawString(DataGridView7.Item(10, i).Value, pref7, Brushes.Red, 310, 300 * RigaCorrente + 150)

                    If DataGridView7.Item(5, i).Value.ToString.Length > 20 Then
                        If DataGridView7.Item(5, i).Value.ToString.Length > 40 Then
                            e.Graphics.DrawString(DataGridView7.Item(16, i).Value, pref, Brushes.White, 410, 300 * RigaCorrente - 25)
                        Else
                            e.Graphics.DrawString(DataGridView7.Item(16, i).Value, pref1, Brushes.White, 410, 300 * RigaCorrente - 25)
                        End If
                    Else
                        e.Graphics.DrawString(DataGridView7.Item(16, i).Value, pref2, Brushes.White, 410, 300 * RigaCorrente - 25)
                    End If


                    ' The second box reads columns 15 down to 12, with its price in column 11.
                    e.Graphics.DrawString("Cod." & DataGridView7.Item(15, i).Value, pref2, Brushes.Black, 420, 300 * RigaCorrente + 40)
                    e.Graphics.DrawString(DataGridView7.Item(14, i).Value, pref2, Brushes.Black, 420, 300 * RigaCorrente + 80)
                    e.Graphics.DrawString(DataGridView7.Item(13, i).Value, pref2, Brushes.Black, 420, 300 * RigaCorrente + 105)
                    e.Graphics.DrawString(DataGridView7.Item(12, i).Value, pref2, Brushes.Black, 420, 300 * RigaCorrente + 130)

                    e.Graphics.DrawString("Offerta €", pref2, Brushes.Black, 455, 300 * RigaCorrente + 155)
                    e.Graphics.DrawString(DataGridView7.Item(11, i).Value, pref7, Brushes.Red, 510, 300 * RigaCorrente + 150)


                    If DataGridView7.Item(5, i).Value.ToString.Length > 20 Then
                        If DataGridView7.Item(5, i).Value.ToString.Length > 40 Then
                            e.Graphics.DrawString(DataGridView7.Item(22, i).Value, pref, Brushes.White, 610, 300 * RigaCorrente - 25)
                        Else
                            e.Graphics.DrawString(DataGridView7.Item(22, i).Value, pref1, Brushes.White, 610, 300 * RigaCorrente - 25)
                        End If
                    Else
                        e.Graphics.DrawString(DataGridView7.Item(22, i).Value, pref2, Brushes.White, 610, 300 * RigaCorrente - 25)
                    End If

                    ' The third box reads columns 21 down to 18, with its price in column 17,
                    ' drawn in a smaller font than the first two prices.
                    e.Graphics.DrawString("Cod." & DataGridView7.Item(21, i).Value, pref2, Brushes.Black, 620, 300 * RigaCorrente + 40)
                    e.Graphics.DrawString(DataGridView7.Item(20, i).Value, pref2, Brushes.Black, 620, 300 * RigaCorrente + 80)
                    e.Graphics.DrawString(DataGridView7.Item(19, i).Value, pref2, Brushes.Black, 620, 300 * RigaCorrente + 105)
                    e.Graphics.DrawString(DataGridView7.Item(18, i).Value, pref2, Brushes.Black, 620, 300 * RigaCorrente + 130)

                    e.Graphics.DrawString("Offerta €", pref1, Brushes.Black, 656, 300 * RigaCorrente + 155)
                    e.Graphics.DrawString(DataGridView7.Item(17, i).Value, pref4, Brushes.Red, 740, 300 * RigaCorrente + 150)

                End If
                RIGHEfatte = RIGHEfatte + 1
            End If
        Next

        ' When Principale.TextBoxDEMO holds "1", the demo image is drawn across the whole page,
        ' over the content.
        If Principale.TextBoxDEMO.Text = "1" Then
            e.Graphics.DrawImage(ArcImg.PictureBoxDEMO.Image, 10, 10, 700, 1100)
        End If

        ' After the last page the shared counters go back to their starting values and the page
        ' plan is set again for 3 rows per page. A following print from the preview dialog then
        ' starts from the first row.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView7.Rows.Count
            NumPagine = Int(1 + (DataGridView7.Rows.Count / 3 - 0.01))
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' The fonts are created again on every page, so they are disposed here at the end of each
        ' call.
        pref.Dispose()
        pref1.Dispose()
        pref2.Dispose()
        pref3.Dispose()
        pref4.Dispose()
        pref5.Dispose()
        pref6.Dispose()
        pref7.Dispose()

    End Sub

End Class
