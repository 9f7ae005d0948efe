' Manages flyer offers stored in an Access database through OLE DB. A product search fills
' DataGridView1 from Merce, and choosing a product copies its name, barcode and image path into
' the offer editor's text boxes. DataGridView2 lists the saved OfferteVolantini rows: a double
' click loads one into the same boxes, and a right click deletes it after confirmation. Button7
' inserts the editor's contents as a new offer, while Button15 updates the row whose ID
' Inseriscidalista left in TextBox86; both first copy the chosen image into the Volantini folder
' under Principale.PercorsoDati. All routines share one connection, and each opens it only if it
' is closed and closes it at its end.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb

Public Class GestioneOfferte
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is built,
    ''' so later changes to that box do not reach this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")



    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Clearing first is required, because RiempiElencoMerce writes cells by absolute row index
        ' starting at 0, which matches the rows it appends only when the grid starts empty.
        DataGridView1.Rows.Clear()
        RiempiElencoMerce()
    End Sub

    ''' <summary>
    ''' Runs the same filter twice: a COUNT to size the loop, then the row query. TextBox1 is
    ''' wrapped in % wildcards for a substring match, so for example "pane" matches any Campo1 that
    ''' contains it.
    ''' </summary>
    Private Sub RiempiElencoMerce()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String = ""
        strSQL = "SELECT count(*) FROM Merce WHERE Campo1 Like ?"

        Dim objCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
        ' OLE DB binds ? placeholders by position, so the parameter name is only a label.
        objCmd.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
        Dim strStato As OleDb.OleDbDataReader = objCmd.ExecuteReader()
        strStato.Read()
        Dim nRec As Integer = CType(strStato.Item(0), Integer)
        strStato.Close()

        If nRec > 0 Then

            strSQL = "SELECT ID,CodBar,Campo1 FROM Merce WHERE Campo1 Like ?"


            Dim cmdReport As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            cmdReport.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
            Dim Report As OleDbDataReader = cmdReport.ExecuteReader()
            Dim i, n As Integer
            ' Reads exactly nRec rows, the count from the first query, and copies columns 0-2 (ID,
            ' CodBar, Campo1) into grid columns 0-2 as text. Grid column 0 holds the ID that
            ' Anteprima1 and Inserisci read back later.
            For n = 0 To nRec - 1
                DataGridView1.Rows.Add(1)
                Report.Read()
                For i = 0 To 2
                    DataGridView1.Rows(n).Cells(i).Value = Report.Item(i).ToString()
                Next
            Next
            Report.Close()
        End If

        If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub GestioneOfferte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The folder must exist before SalvaNuovaOfferta or ModificaOfferta copy an image into it.
        If (Not System.IO.Directory.Exists(Principale.PercorsoDati & "\Img\Volantini")) Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\Img\Volantini")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView2 from every OfferteVolantini row. Grid column 0 gets ordinal 0, which
    ''' Inseriscidalista and the delete handler use as the ID, and column 2 is the description shown
    ''' in the delete confirmation.
    ''' </summary>
    Private Sub RiempiListaOfferte()
        DataGridView2.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCmd As OleDb.OleDbCommand
        Dim CodiceOfferta As String
        Dim strSQL As Object = "SELECT count(*) FROM OfferteVolantini"

        objCmd = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
        Dim strStato As OleDb.OleDbDataReader = objCmd.ExecuteReader()
        strStato.Read()
        Dim nRec As Integer = CType(strStato.Item(0), Integer)
        strStato.Close()

        If nRec > 0 Then
            Dim ID As Integer
            Dim Titolo As String
            Dim i As Integer
            strSQL = "SELECT * FROM OfferteVolantini"
            Dim cmdReport As OleDb.OleDbCommand = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
            Dim Report As OleDb.OleDbDataReader = cmdReport.ExecuteReader()
            For i = 0 To nRec - 1
                Report.Read()
                ID = CType(Report.Item(0), Integer)
                CodiceOfferta = Report.Item(1).ToString

                Titolo = Report.Item(2).ToString
                DataGridView2.Rows.Add(1)
                DataGridView2.Item(0, i).Value = Report.Item(0)
                DataGridView2.Item(1, i).Value = Report.Item(1)
                DataGridView2.Item(2, i).Value = Report.Item(2)
            Next
            Report.Close()
        End If

        If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

    End Sub


    ''' <summary>
    ''' The offer list is loaded here once, then reloaded after each save, update and delete.
    ''' </summary>
    Private Sub GestioneOfferte_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RiempiListaOfferte()
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Anteprima1()
    End Sub
    ''' <summary>
    ''' Previews the product in the current DataGridView1 row. Its ID from grid column 0 selects
    ''' Merce.Immagine, a file path that is loaded into PictureBox11. Any failure, such as an
    ''' unreadable path or no matching row, shows the ArcImg placeholder instead.
    ''' </summary>
    Private Sub Anteprima1()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try

            Dim strSQL As Object = "SELECT Immagine FROM Merce WHERE ID=?"
            Dim objCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
            objCmd.Parameters.AddWithValue("@ID", CInt(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value))
            Dim strStato As OleDb.OleDbDataReader = objCmd.ExecuteReader()
            strStato.Read()
            PictureBox11.Load(strStato.Item(0).ToString)
            strStato.Close()

        Catch ex As Exception
            PictureBox11.Image = ArcImg.PictureBoxNoFoto.Image
        End Try

        If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Inserisci()
    End Sub
    ''' <summary>
    ''' Starts a new offer from the selected product. The editor is cleared and TextBox86 is left
    ''' empty, so Button15 will not treat the entry as an update and only Button7 saves it.
    ''' </summary>
    Private Sub Inserisci()
        If DataGridView1.Rows.Count > 0 Then

            clearOfferta()
            TextBox86.Text = ""
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Try
                Dim strSQL As String = ""
                strSQL = "SELECT Immagine FROM Merce WHERE ID=?"
                Dim objCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, objConnection)
                objCmd.Parameters.AddWithValue("@ID", CInt(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value))
                Dim strStato As OleDb.OleDbDataReader = objCmd.ExecuteReader()
                strStato.Read()
                ' The catch covers only the image: if the load fails, TextBox76 stays empty, as
                ' clearOfferta left it, and no new image path is recorded.
                PictureBox1.Load(strStato.Item(0).ToString)
                TextBox76.Text = strStato.Item(0).ToString
                strStato.Close()

            Catch ex As Exception
                PictureBox1.Image = ArcImg.PictureBoxNoFoto.Image
            End Try

            If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

            ' The product name (grid column 2) prefills the offer title and the titles of all
            ' three slots. The barcode (grid column 1) prefills the three slot codes.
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
    ''' Loads the offer whose ID is in column 0 of the current DataGridView2 row. TextBox86 keeps
    ''' that ID, which is what makes Button15 update this row.
    ''' </summary>
    Private Sub Inseriscidalista()
        If DataGridView2.Rows.Count > 0 Then
            clearOfferta()
            TextBox86.Text = DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim strSQL As Object = "SELECT * FROM OfferteVolantini WHERE ID=?"
            Dim objCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
            objCmd.Parameters.AddWithValue("@ID", CInt(TextBox86.Text))
            Dim strStato As OleDb.OleDbDataReader = objCmd.ExecuteReader()
            strStato.Read()
            Try
                ' The stored path is kept in TextBox76 even if this load fails.
                TextBox76.Text = strStato.Item(21).ToString
                PictureBox1.Load(strStato.Item(21).ToString)

            Catch ex As Exception
                PictureBox1.Image = PictureBox11.InitialImage
            End Try

            TextBox87.Text = strStato.Item(22).ToString


            ' The ordinals follow the table's column order, expected to be ID followed by the
            ' INSERT list in SalvaNuovaOfferta: 2-8 are the title and slot 1, 9-14 are slot 2,
            ' 15-20 are slot 3, 21 is the image and 22 the notes. The slot 2 and 3 boxes run in
            ' descending number, so for example ordinal 9 (Titolo2) goes to TextBox25 and ordinal
            ' 14 (prezz2) to TextBox20.
            TextBox6.Text = strStato.Item(2).ToString
            TextBox7.Text = strStato.Item(3).ToString
            TextBox15.Text = strStato.Item(4).ToString
            TextBox16.Text = strStato.Item(5).ToString
            TextBox17.Text = strStato.Item(6).ToString
            TextBox18.Text = strStato.Item(7).ToString
            TextBox19.Text = strStato.Item(8).ToString

            TextBox20.Text = strStato.Item(14).ToString
            TextBox21.Text = strStato.Item(13).ToString
            TextBox22.Text = strStato.Item(12).ToString
            TextBox23.Text = strStato.Item(11).ToString
            TextBox24.Text = strStato.Item(10).ToString
            TextBox25.Text = strStato.Item(9).ToString

            TextBox26.Text = strStato.Item(20).ToString

            TextBox31.Text = strStato.Item(15).ToString
            TextBox30.Text = strStato.Item(16).ToString
            TextBox29.Text = strStato.Item(17).ToString
            TextBox28.Text = strStato.Item(18).ToString
            TextBox27.Text = strStato.Item(19).ToString

            strStato.Close()
            If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

        End If
    End Sub


    ''' <summary>
    ''' Resets the editor. The text fields are emptied, and the price boxes TextBox19, TextBox20 and
    ''' TextBox26 (prezz1-3) are set to 0,00 with a comma decimal separator. Emptying TextBox86 and
    ''' TextBox76 means no offer ID or image path carries over.
    ''' </summary>
    Private Sub clearOfferta()
        TextBox86.Text = ""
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
        TextBox76.Text = ""
        TextBox87.Text = ""

    End Sub

    ''' <summary>
    ''' Always inserts a new row, even when the editor holds an offer that was loaded from the list.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SalvaNuovaOfferta()
        RiempiListaOfferte()

    End Sub

    Private Sub SalvaNuovaOfferta()
        Try
            ' The destination takes the source path from its last backslash onward, backslash
            ' included: for C:\foto\a.jpg, LastIndexOf gives 7 and the length is 13, so
            ' Substring(7, 6) is \a.jpg. With no backslash, LastIndexOf is -1 and Substring
            ' throws. That exception, or File.Copy refusing an existing destination, is swallowed,
            ' and TextBox76 keeps the original path, which is then stored.
            Dim stringaimg As String = Principale.PercorsoDati & "\Img\Volantini\" & TextBox76.Text.Substring(TextBox76.Text.LastIndexOf("\"), TextBox76.TextLength - TextBox76.Text.LastIndexOf("\"))

            System.IO.File.Copy(TextBox76.Text, stringaimg)
            TextBox76.Text = stringaimg

        Catch ex As Exception

        End Try


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCmd As OleDb.OleDbCommand
        Dim Rep As OleDb.OleDbDataAdapter
        Dim strStato As OleDb.OleDbDataReader
        Dim nRec As Integer
        Dim strSQL As Object = "SELECT count(*) FROM OfferteVolantini"
        objCmd = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
        strStato = objCmd.ExecuteReader()
        strStato.Read()
        nRec = CType(strStato.Item(0), Integer)
        strStato.Close()

        Dim CodiceOfferta As String = ""
        ' The offer code is derived, not entered: 10001 for an empty table, otherwise 10000 +
        ' MAX(ID) + 1, so MAX(ID) = 7 gives 10008.
        If nRec = 0 Then
            CodiceOfferta = (10000 + 1).ToString
        Else

            strSQL = "SELECT MAX(ID) FROM OfferteVolantini"
            objCmd = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
            strStato = objCmd.ExecuteReader()
            strStato.Read()
            Dim ID As Integer = CType(strStato.Item(0), Integer)
            strStato.Close()

            CodiceOfferta = (10000 + (ID + 1)).ToString

        End If

        strSQL = "INSERT INTO OfferteVolantini (CodiceOfferta,Titolo,"
        strSQL = strSQL & "Titolo1,Codice1,riga11,riga12,riga13,prezz1,"
        strSQL = strSQL & "Titolo2,Codice2,riga21,riga22,riga23,prezz2,"
        strSQL = strSQL & "Titolo3,Codice3,riga31,riga32,riga33,prezz3,"
        strSQL = strSQL & "imgO,noteO)"
        strSQL = strSQL & " VALUES "
        strSQL = strSQL & "(?,?,"
        strSQL = strSQL & "?,?,?,?,?,?,"
        strSQL = strSQL & "?,?,?,?,?,?,"
        strSQL = strSQL & "?,?,?,?,?,?,"

        strSQL = strSQL & "?,?)"


        objCmd = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
        ' Values must be added in the order of the 22 placeholders. The slot 2 and 3 fields come
        ' from descending-numbered boxes, matching the mapping in Inseriscidalista. Every value,
        ' prices included, is passed as text.
        objCmd.Parameters.AddWithValue("@CodiceOfferta", CodiceOfferta)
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
        Rep = CType(objCmd.ExecuteScalar, OleDb.OleDbDataAdapter)

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Offerta Salvata", MsgBoxStyle.Information)

        ' Clearing after the save also empties TextBox86, so Button15 does nothing until an offer
        ' is loaded from the list again.
        clearOfferta()

    End Sub


    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Inseriscidalista()

    End Sub

    Private Sub DataGridView2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        ' Acts on the right button only, and only when rows are present. The confirmation shows
        ' column 2 of CurrentRow, and the delete uses its column 0 as the ID. The list is reloaded
        ' only when the user confirms.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView2.Rows.Count > 0 Then
            If MsgBox("Eliminare definitivamente l'offerta selezionata? " & vbCrLf & "Descrizione: " & DataGridView2.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim objCmd As OleDb.OleDbCommand
                Dim Rep As OleDb.OleDbDataAdapter
                Dim strSQL As Object = "DELETE FROM OfferteVolantini WHERE ID =?"


                objCmd = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
                objCmd.Parameters.AddWithValue("@ID", DataGridView2.CurrentRow.Cells(0).Value)
                Rep = CType(objCmd.ExecuteScalar, OleDb.OleDbDataAdapter)

                If objConnection.State = ConnectionState.Open Then objConnection.Close()

                RiempiListaOfferte()
            End If
        End If

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' An empty TextBox86 means no offer was loaded from the list, so there is no row to
        ' update.
        If Not TextBox86.Text = "" Then
            ModificaOfferta()
            RiempiListaOfferte()

        End If


    End Sub
    ''' <summary>
    ''' Uses the same image copy as SalvaNuovaOfferta. For an offer loaded from the list, the stored
    ''' path already points into Volantini, so the destination already exists, File.Copy fails, the
    ''' failure is ignored, and the path stays as it was.
    ''' </summary>
    Private Sub ModificaOfferta()

        Try
            Dim stringaimg As String = Principale.PercorsoDati & "\Img\Volantini\" & TextBox76.Text.Substring(TextBox76.Text.LastIndexOf("\"), TextBox76.TextLength - TextBox76.Text.LastIndexOf("\"))

            System.IO.File.Copy(TextBox76.Text, stringaimg)
            TextBox76.Text = stringaimg
        Catch ex As Exception
        End Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCmd As OleDb.OleDbCommand
        Dim Rep As OleDb.OleDbDataAdapter
        Dim ID As String = TextBox86.Text
        Dim strSQL As Object = "UPDATE OfferteVolantini SET Titolo=?,"
        strSQL = strSQL & "Titolo1=?,Codice1=?,riga11=?,riga12=?,riga13=?,prezz1=?,"
        strSQL = strSQL & "Titolo2=?,Codice2=?,riga21=?,riga22=?,riga23=?,prezz2=?,"
        strSQL = strSQL & "Titolo3=?,Codice3=?,riga31=?,riga32=?,riga33=?,prezz3=?,"

        strSQL = strSQL & "imgO=?,noteO=?"
        strSQL = strSQL & " WHERE ID=?"


        objCmd = New OleDb.OleDbCommand(CType(strSQL, String), objConnection)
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
        ' The ID is added last to match the WHERE placeholder that follows the 21 SET values.
        ' TextBox86 holds an ID that Inseriscidalista took from grid column 0.
        objCmd.Parameters.AddWithValue("@ID", CInt(ID))
        Rep = CType(objCmd.ExecuteScalar, OleDb.OleDbDataAdapter)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Offerta Modificata", MsgBoxStyle.Information)
        clearOfferta()

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Inserisci()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button14.Click
        CaricaImg()
    End Sub
    ''' <summary>
    ''' Only records the chosen path in TextBox76 and previews it. The file is copied into the
    ''' Volantini folder later, when the offer is saved or modified. A file that cannot be loaded as
    ''' an image leaves PictureBox1 showing its InitialImage.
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
                PictureBox1.Image = PictureBox1.InitialImage
            End Try
        End If
        OpenFileDialog1.Dispose()

    End Sub

End Class
