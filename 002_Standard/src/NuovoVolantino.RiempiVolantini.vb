' Builds a new flyer on a form. RiempiElencoMerce lists goods matching TextBox1 in DataGridView1,
' clicking a row previews its offer image, and Button2 appends the matching OfferteVolantini
' record to DataGridView2. There each entry can be shown in the detail boxes, removed, or moved up
' and down, with the position column renumbered after each change. Every database method opens the
' shared objConnection only if it is closed and closes it again at its end. On show, and again
' after a save through Button1, a protocol number is assigned and the flyer lists are reloaded in
' the same order; double-clicking a flyer in DataGridView8 copies its stored contents into
' DataGridView7.
Imports System.Data.OleDb

Partial Public Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows of the flyer being built, 25 columns: column 0 is the offer ID, column 1 the 1-based
    ''' position that Rimuovi and the move buttons renumber, and columns 2 to 24 are copied from the
    ''' offer record by Inserisci.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox87 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox76 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shows the image whose path VisulaizzaDettaglio puts in TextBox76.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receives the protocol number computed by assegnaProtocollo.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Goods search results: column 0 holds the ID that Anteprima and Inserisci use as the
    ''' OfferteVolantini key, and columns 1 and 2 hold CodBar and Campo1.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Flyer list filled by RiempiVolantini2; its columns 0 and 2 pick the flyer that
    ''' RiempiVolantiniStorico loads.
    ''' </summary>
    Friend WithEvents DataGridView8 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Rebuilds DataGridView1 with goods whose Campo1 contains TextBox1's text, wrapped in % on
    ''' both sides, so an empty box matches every row whose Campo1 is not null.
    ''' </summary>
    Private Sub RiempiElencoMerce()
        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim TotRecord As Integer
        Dim qString As String = ""

        ' The count is read first because the fill loop adds and reads exactly TotRecord rows
        ' instead of looping on Read.
        qString = "SELECT count(*) FROM Merce WHERE Campo1 Like ?"
        Dim objCommand As Common.DbCommand = Comando(qString, "%" & TextBox1.Text & "%")
        Dim objReader As Common.DbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        TotRecord = objReader(0)
        objReader.Close()

        If TotRecord > 0 Then
            qString = "SELECT ID,CodBar,Campo1 FROM Merce WHERE Campo1 Like ?"
            Dim objCommand2 As Common.DbCommand = Comando(qString, "%" & TextBox1.Text & "%")
            Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
            ' The grid was cleared above, so i is also the index of the row just added.
            For i As Integer = 0 To TotRecord - 1
                DataGridView1.Rows.Add(1)
                objReader2.Read()
                DataGridView1.Rows(i).Cells(0).Value = objReader2(0).ToString
                DataGridView1.Rows(i).Cells(1).Value = objReader2(1).ToString
                DataGridView1.Rows(i).Cells(2).Value = objReader2(2).ToString
            Next i
            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Makes sure the Img\Volantini folder exists under Principale.PercorsoDati; CreateDirectory
    ''' also creates any missing parent folders.
    ''' </summary>
    Private Sub NuovoVolantino_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.Directory.Exists(Principale.PercorsoDati & "\Img\Volantini") = False Then
            System.IO.Directory.CreateDirectory(Principale.PercorsoDati & "\Img\Volantini")
        End If
    End Sub

    ''' <summary>
    ''' Runs once the form is first displayed: the protocol number is assigned before the lists are
    ''' filled, and each of these calls opens and closes the connection in turn.
    ''' </summary>
    Private Sub NuovoVolantino_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        assegnaProtocollo()
        RiempiVolantini()
        RiempiVolantini2()
    End Sub

    ''' <summary>
    ''' Fills DataGridView6 with every VolantiniTot row and also empties DataGridView5, the grid
    ''' Inserisci2bis fills. Grid columns 0 to 3 take table columns 0, 3, 1 and 4, in that order.
    ''' </summary>
    Private Sub RiempiVolantini()
        DataGridView6.Rows.Clear()
        DataGridView5.Rows.Clear()

        'SENZA DATA

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim TotRecord As Integer
        Dim qString As Object = "SELECT count(*) FROM VolantiniTot"

        Dim objCommand As Common.DbCommand = Comando(qString)
        Dim objReader As Common.DbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        TotRecord = objReader(0)
        objReader.Close()

        ' With an empty table the second query is skipped and the grid stays empty.
        If TotRecord > 0 Then
            qString = "SELECT * FROM VolantiniTot"
            Dim objCommand2 As Common.DbCommand = Comando(qString)
            Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
            For i As Integer = 0 To TotRecord - 1
                DataGridView6.Rows.Add(1)
                objReader2.Read()
                DataGridView6.Item(0, i).Value = objReader2(0).ToString
                DataGridView6.Item(1, i).Value = objReader2(3).ToString
                DataGridView6.Item(2, i).Value = objReader2(1).ToString
                DataGridView6.Item(3, i).Value = objReader2(4).ToString
            Next i
            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Same query and column order as RiempiVolantini, but into DataGridView8 only.
    ''' RiempiVolantiniStorico later reads grid column 0 as the flyer ID and grid column 2, which is
    ''' table column 1, as its protocol.
    ''' </summary>
    Private Sub RiempiVolantini2()
        DataGridView8.Rows.Clear()

        'SENZA DATA

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim TotRecord As Integer
        Dim qString As Object = "SELECT count(*) FROM VolantiniTot"

        Dim objCommand As Common.DbCommand = Comando(qString)
        Dim objReader As Common.DbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        TotRecord = objReader(0)
        objReader.Close()

        If TotRecord > 0 Then
            qString = "SELECT * FROM VolantiniTot"
            Dim objCommand2 As Common.DbCommand = Comando(qString)
            Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
            For i As Integer = 0 To TotRecord - 1
                DataGridView8.Rows.Add(1)
                objReader2.Read()
                DataGridView8.Item(0, i).Value = objReader2(0).ToString
                DataGridView8.Item(1, i).Value = objReader2(3).ToString
                DataGridView8.Item(2, i).Value = objReader2(1).ToString
                DataGridView8.Item(3, i).Value = objReader2(4).ToString
            Next i
            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Derives the next protocol number as 10000 plus the highest VolantiniTot ID plus one and
    ''' shows it in TextBox2; for example, MAX(ID) = 7 gives 10008.
    ''' </summary>
    Private Sub assegnaProtocollo()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim TotRecord As Integer
        Dim qString As Object = "SELECT count(*) FROM VolantiniTot"

        Dim objCommand As Common.DbCommand = Comando(qString)
        Dim objReader As Common.DbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        TotRecord = objReader(0)
        objReader.Close()


        Dim IDTemp As Integer
        Dim Info As String = ""

        ' An empty table gives 10001 directly. Checking the count first also keeps MAX(ID), which
        ' is NULL on an empty table, from being assigned to the Integer.
        If TotRecord = 0 Then

            Info = 10001.ToString

        Else

            qString = "SELECT MAX(ID) FROM VolantiniTot"

            Dim objCommand2 As Common.DbCommand = Comando(qString)
            Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
            objReader2.Read()
            IDTemp = objReader2(0)
            objReader2.Close()

            Info = (10000 + (IDTemp + 1)).ToString

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        TextBox2.Text = Info

    End Sub

    ''' <summary>
    ''' Each cell click refreshes the preview for DataGridView1's current row.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Anteprima()
    End Sub

    ''' <summary>
    ''' Loads into PictureBox11 the ImgO path of the OfferteVolantini record whose ID is in column 0
    ''' of DataGridView1's current row.
    ''' </summary>
    Private Sub Anteprima()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim qString As Object = "SELECT ImgO FROM OfferteVolantini WHERE ID=?"
        Dim objCommand2 As Common.DbCommand = Comando(qString, CInt(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value))
        Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
        objReader2.Read()

        ' The result of Read is not checked. With no matching record the field access throws
        ' inside the Try, so a missing record and an unloadable path both end with the ArcImg
        ' placeholder.
        Try
            PictureBox11.Load(objReader2(0).ToString)
        Catch ex As Exception
            PictureBox11.Image = ArcImg.PictureBoxNoFoto.Image
        End Try
        objReader2.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Inserisci()
    End Sub

    ''' <summary>
    ''' Appends the OfferteVolantini record for DataGridView1's current row to DataGridView2 and
    ''' writes the new row count as its position, so the first entry gets 1 and a third gets 3.
    ''' </summary>
    Private Sub Inserisci()

        If DataGridView1.Rows.Count > 0 Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' Any failure here removes the partly filled entry and shows a message; the close
            ' after the block still runs.
            Dim nRighe As Integer = DataGridView2.Rows.Count
            Try

                Dim qString As Object = "SELECT * FROM OfferteVolantini WHERE ID=?"
                Dim objCommand2 As Common.DbCommand = Comando(qString, CInt(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value))
                Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
                objReader2.Read()
                DataGridView2.Rows.Add(1)
                ' Table columns 0 to 8 go to grid columns 0 and 2 to 10, with table column 2
                ' written to both grid 3 and 4. Table columns 9 to 14 go to grid 16 down to 11,
                ' and 15 to 20 go to grid 22 down to 17, both reversed; 21 and 22 go to grid 23
                ' and 24. VisulaizzaDettaglio and RiempiVolantiniStorico depend on this order.
                DataGridView2.Item(0, DataGridView2.Rows.Count - 1).Value = objReader2(0)
                DataGridView2.Item(1, DataGridView2.Rows.Count - 1).Value = DataGridView2.Rows.Count.ToString
                DataGridView2.Item(3, DataGridView2.Rows.Count - 1).Value = objReader2(2)
                DataGridView2.Item(2, DataGridView2.Rows.Count - 1).Value = objReader2(1)
                DataGridView2.Item(4, DataGridView2.Rows.Count - 1).Value = objReader2(2)
                DataGridView2.Item(5, DataGridView2.Rows.Count - 1).Value = objReader2(3)
                DataGridView2.Item(6, DataGridView2.Rows.Count - 1).Value = objReader2(4)
                DataGridView2.Item(7, DataGridView2.Rows.Count - 1).Value = objReader2(5)
                DataGridView2.Item(8, DataGridView2.Rows.Count - 1).Value = objReader2(6)
                DataGridView2.Item(9, DataGridView2.Rows.Count - 1).Value = objReader2(7)
                DataGridView2.Item(10, DataGridView2.Rows.Count - 1).Value = objReader2(8)
                DataGridView2.Item(11, DataGridView2.Rows.Count - 1).Value = objReader2(14)
                DataGridView2.Item(12, DataGridView2.Rows.Count - 1).Value = objReader2(13)
                DataGridView2.Item(13, DataGridView2.Rows.Count - 1).Value = objReader2(12)
                DataGridView2.Item(14, DataGridView2.Rows.Count - 1).Value = objReader2(11)
                DataGridView2.Item(15, DataGridView2.Rows.Count - 1).Value = objReader2(10)
                DataGridView2.Item(16, DataGridView2.Rows.Count - 1).Value = objReader2(9)
                DataGridView2.Item(17, DataGridView2.Rows.Count - 1).Value = objReader2(20)
                DataGridView2.Item(18, DataGridView2.Rows.Count - 1).Value = objReader2(19)
                DataGridView2.Item(19, DataGridView2.Rows.Count - 1).Value = objReader2(18)
                DataGridView2.Item(20, DataGridView2.Rows.Count - 1).Value = objReader2(17)
                DataGridView2.Item(21, DataGridView2.Rows.Count - 1).Value = objReader2(16)
                DataGridView2.Item(22, DataGridView2.Rows.Count - 1).Value = objReader2(15)
                DataGridView2.Item(23, DataGridView2.Rows.Count - 1).Value = objReader2(21)
                DataGridView2.Item(24, DataGridView2.Rows.Count - 1).Value = objReader2(22)
                objReader2.Close()
            Catch ex As Exception
                If DataGridView2.Rows.Count > nRighe Then DataGridView2.Rows.RemoveAt(DataGridView2.Rows.Count - 1)
                MsgBox(ex.Message)

            End Try

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same lookup and column order as Inserisci, but appending to DataGridView5 and rolling back
    ''' its own partly filled row.
    ''' </summary>
    Private Sub Inserisci2bis()

        If DataGridView1.Rows.Count > 0 Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' Any failure in the lookup or the reads removes the partly filled entry and shows a
            ' message, and the connection is still closed below.
            Dim nRighe As Integer = DataGridView5.Rows.Count
            Try
                Dim qString As Object = "SELECT * FROM OfferteVolantini WHERE ID=?"
                Dim objCommand2 As Common.DbCommand = Comando(qString, CInt(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value))
                Dim objReader2 As Common.DbDataReader = objCommand2.ExecuteReader
                objReader2.Read()
                DataGridView5.Rows.Add(1)
                DataGridView5.Item(0, DataGridView5.Rows.Count - 1).Value = objReader2(0)
                DataGridView5.Item(1, DataGridView5.Rows.Count - 1).Value = DataGridView5.Rows.Count.ToString
                DataGridView5.Item(3, DataGridView5.Rows.Count - 1).Value = objReader2(2)
                DataGridView5.Item(2, DataGridView5.Rows.Count - 1).Value = objReader2(1)
                DataGridView5.Item(4, DataGridView5.Rows.Count - 1).Value = objReader2(2)
                DataGridView5.Item(5, DataGridView5.Rows.Count - 1).Value = objReader2(3)
                DataGridView5.Item(6, DataGridView5.Rows.Count - 1).Value = objReader2(4)
                DataGridView5.Item(7, DataGridView5.Rows.Count - 1).Value = objReader2(5)
                DataGridView5.Item(8, DataGridView5.Rows.Count - 1).Value = objReader2(6)
                DataGridView5.Item(9, DataGridView5.Rows.Count - 1).Value = objReader2(7)
                DataGridView5.Item(10, DataGridView5.Rows.Count - 1).Value = objReader2(8)
                DataGridView5.Item(11, DataGridView5.Rows.Count - 1).Value = objReader2(14)
                DataGridView5.Item(12, DataGridView5.Rows.Count - 1).Value = objReader2(13)
                DataGridView5.Item(13, DataGridView5.Rows.Count - 1).Value = objReader2(12)
                DataGridView5.Item(14, DataGridView5.Rows.Count - 1).Value = objReader2(11)
                DataGridView5.Item(15, DataGridView5.Rows.Count - 1).Value = objReader2(10)
                DataGridView5.Item(16, DataGridView5.Rows.Count - 1).Value = objReader2(9)
                DataGridView5.Item(17, DataGridView5.Rows.Count - 1).Value = objReader2(20)
                DataGridView5.Item(18, DataGridView5.Rows.Count - 1).Value = objReader2(19)
                DataGridView5.Item(19, DataGridView5.Rows.Count - 1).Value = objReader2(18)
                DataGridView5.Item(20, DataGridView5.Rows.Count - 1).Value = objReader2(17)
                DataGridView5.Item(21, DataGridView5.Rows.Count - 1).Value = objReader2(16)
                DataGridView5.Item(22, DataGridView5.Rows.Count - 1).Value = objReader2(15)
                DataGridView5.Item(23, DataGridView5.Rows.Count - 1).Value = objReader2(21)
                DataGridView5.Item(24, DataGridView5.Rows.Count - 1).Value = objReader2(22)
                objReader2.Close()
            Catch ex As Exception
                If DataGridView5.Rows.Count > nRighe Then DataGridView5.Rows.RemoveAt(DataGridView5.Rows.Count - 1)
                MsgBox(ex.Message)

            End Try

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Empties the offer detail boxes. TextBox19, TextBox20 and TextBox26 go back to 0,00, the same
    ''' value their Leave handlers restore for non-numeric text.
    ''' </summary>
    Private Sub clearOfferta()
        TextBox6.Text = "" '1Img
        TextBox7.Text = "" '1CodBar
        TextBox15.Text = "" '2
        TextBox16.Text = "" '3 Url
        TextBox17.Text = "" '4 Campo 1
        TextBox18.Text = "" '5 Campo 2
        TextBox19.Text = "0,00" '6 
        TextBox20.Text = "0,00" '7
        TextBox21.Text = "" '8
        TextBox22.Text = "" '9
        TextBox23.Text = "" '10
        TextBox24.Text = "" '11
        TextBox25.Text = "" '12
        TextBox26.Text = "0,00" '13
        TextBox31.Text = "" '17
        TextBox30.Text = "" '16
        TextBox29.Text = "" '15
        TextBox28.Text = "" '14
        TextBox27.Text = "" '14bis
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

    End Sub

    ''' <summary>
    ''' IsNumeric follows the current culture, so whether 1,50 or 1.50 passes depends on the
    ''' machine's settings; rejected text becomes 0,00.
    ''' </summary>
    Private Sub TextBox19_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Leave
        If Not IsNumeric(TextBox19.Text) Then TextBox19.Text = "0,00"
    End Sub

    Private Sub TextBox20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Leave
        If Not IsNumeric(TextBox20.Text) Then TextBox20.Text = "0,00"
    End Sub

    Private Sub TextBox26_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Leave
        If Not IsNumeric(TextBox26.Text) Then TextBox26.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Copies DataGridView2's current row into the detail boxes, and empty cells become empty text
    ''' through Convert.ToString. Inserisci stored table columns 9 to 14 reversed in grid columns 16
    ''' to 11, so reading them back in reverse gives TextBox25 table column 9 through TextBox20
    ''' table column 14.
    ''' </summary>
    Private Sub VisulaizzaDettaglio()
        TextBox6.Text = Convert.ToString(DataGridView2.Item(4, DataGridView2.CurrentRow.Index).Value) '1Img
        TextBox7.Text = Convert.ToString(DataGridView2.Item(5, DataGridView2.CurrentRow.Index).Value) '1CodBar
        TextBox15.Text = Convert.ToString(DataGridView2.Item(6, DataGridView2.CurrentRow.Index).Value) '2
        TextBox16.Text = Convert.ToString(DataGridView2.Item(7, DataGridView2.CurrentRow.Index).Value) '3 Url
        TextBox17.Text = Convert.ToString(DataGridView2.Item(8, DataGridView2.CurrentRow.Index).Value) '4 Campo 1
        TextBox18.Text = Convert.ToString(DataGridView2.Item(9, DataGridView2.CurrentRow.Index).Value) '5 Campo 2
        TextBox19.Text = Convert.ToString(DataGridView2.Item(10, DataGridView2.CurrentRow.Index).Value) '6 
        TextBox25.Text = Convert.ToString(DataGridView2.Item(16, DataGridView2.CurrentRow.Index).Value) '7
        TextBox24.Text = Convert.ToString(DataGridView2.Item(15, DataGridView2.CurrentRow.Index).Value) '8
        TextBox23.Text = Convert.ToString(DataGridView2.Item(14, DataGridView2.CurrentRow.Index).Value) '9
        TextBox22.Text = Convert.ToString(DataGridView2.Item(13, DataGridView2.CurrentRow.Index).Value) '10
        TextBox21.Text = Convert.ToString(DataGridView2.Item(12, DataGridView2.CurrentRow.Index).Value) '11
        TextBox20.Text = Convert.ToString(DataGridView2.Item(11, DataGridView2.CurrentRow.Index).Value) '12
        ' Likewise TextBox26 gets table column 20, and TextBox27 to TextBox31 get table columns 19
        ' down to 15.
        TextBox26.Text = Convert.ToString(DataGridView2.Item(17, DataGridView2.CurrentRow.Index).Value) '13
        TextBox31.Text = Convert.ToString(DataGridView2.Item(22, DataGridView2.CurrentRow.Index).Value) '17
        TextBox30.Text = Convert.ToString(DataGridView2.Item(21, DataGridView2.CurrentRow.Index).Value) '16
        TextBox29.Text = Convert.ToString(DataGridView2.Item(20, DataGridView2.CurrentRow.Index).Value) '15
        TextBox28.Text = Convert.ToString(DataGridView2.Item(19, DataGridView2.CurrentRow.Index).Value) '14
        TextBox27.Text = Convert.ToString(DataGridView2.Item(18, DataGridView2.CurrentRow.Index).Value) '14bis
        TextBox87.Text = Convert.ToString(DataGridView2.Item(24, DataGridView2.CurrentRow.Index).Value) '20
        TextBox76.Text = Convert.ToString(DataGridView2.Item(23, DataGridView2.CurrentRow.Index).Value) '19
        ' TextBox76 holds grid column 23, which is table column 21, used as the image path; a path
        ' that fails to load shows the ArcImg placeholder.
        Try
            PictureBox1.Load(TextBox76.Text)
        Catch ex As Exception
            PictureBox1.Image = ArcImg.PictureBoxNoFoto.Image
        End Try
    End Sub

    Private Sub DataGridView2_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        VisulaizzaDettaglio()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Rimuovi()
    End Sub

    ''' <summary>
    ''' Removes DataGridView2's current row and renumbers column 1 from 1, so removing the second of
    ''' four rows leaves positions 1, 2, 3. If the grid is now empty there is no current row and
    ''' nothing to renumber. Renumbering writes Integer values, where Inserisci wrote strings.
    ''' </summary>
    Private Sub Rimuovi()
        If DataGridView2.CurrentRow Is Nothing Then Exit Sub

        DataGridView2.Rows.RemoveAt(DataGridView2.CurrentRow.Index)

        If DataGridView2.CurrentRow IsNot Nothing Then
            Dim n As Integer = (DataGridView2.Rows.Count - 1) - DataGridView2.CurrentRow.Index
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Item(1, i).Value = i + 1
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Same removal and renumbering for DataGridView5.
    ''' </summary>
    Private Sub Rimuovi2()
        If DataGridView5.CurrentRow Is Nothing Then Exit Sub

        DataGridView5.Rows.RemoveAt(DataGridView5.CurrentRow.Index)

        If DataGridView5.CurrentRow IsNot Nothing Then
            Dim n As Integer = (DataGridView5.Rows.Count - 1) - DataGridView5.CurrentRow.Index
            For i As Integer = 0 To DataGridView5.Rows.Count - 1
                DataGridView5.Item(1, i).Value = i + 1
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Moves the current row up by inserting a copy of the row above just below it and then
    ''' deleting the original. With rows A B C D and C current at index 2, the copy of B goes to
    ''' index 3, giving A B C B' D, and the current row keeps index 2. The loop fills B' from row 1,
    ''' and removing index 1 leaves A C B' D.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If DataGridView2.CurrentRow IsNot Nothing AndAlso DataGridView2.CurrentRow.Index <> 0 Then
            DataGridView2.Rows.InsertCopy(DataGridView2.CurrentRow.Index - 1, DataGridView2.CurrentRow.Index + 1)
            'Prima Riga Diventa Seconda
            For i As Integer = 0 To 24
                ' All 25 cells are copied one by one, so the inserted row holds the values of the
                ' row above, whatever InsertCopy itself carries over.
                DataGridView2.Item(i, DataGridView2.CurrentRow.Index + 1).Value = DataGridView2.Item(i, DataGridView2.CurrentRow.Index - 1).Value
            Next

            DataGridView2.Rows.RemoveAt(DataGridView2.CurrentRow.Index - 1)

            ' After the swap every row is renumbered from 1.
            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Item(1, i).Value = i + 1
            Next

        End If
    End Sub

    ''' <summary>
    ''' Moves the current row down. A copy of the next row is inserted before the current one, which
    ''' moves the current row from index k to k+1, and the indices below assume this:
    ''' CurrentRow.Index - 1 is the copy and CurrentRow.Index + 1 the original next row. With A B C
    ''' D and B current, A C' B C D becomes A C' B D once index 3 is removed.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If DataGridView2.CurrentRow IsNot Nothing AndAlso DataGridView2.CurrentRow.Index <> (DataGridView2.Rows.Count - 1) Then
            DataGridView2.Rows.InsertCopy(DataGridView2.CurrentRow.Index + 1, DataGridView2.CurrentRow.Index)
            'Prima Riga Diventa Seconda
            For i As Integer = 0 To 24
                DataGridView2.Item(i, DataGridView2.CurrentRow.Index - 1).Value = DataGridView2.Item(i, DataGridView2.CurrentRow.Index + 1).Value
            Next

            DataGridView2.Rows.RemoveAt(DataGridView2.CurrentRow.Index + 1)

            For i As Integer = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Item(1, i).Value = i + 1
            Next

        End If
    End Sub

    ''' <summary>
    ''' Saves only when TextBox3, TextBox4 and TextBox14 are all filled; otherwise the click does
    ''' nothing. After SalvaVolantino the offer and flyer fields are cleared, and the offers,
    ''' protocol number and flyer lists are reloaded. DataGridView7 is then rebuilt from whichever
    ''' DataGridView8 row is current after that refill, or emptied if there is none.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        If TextBox3.Text = "" Or TextBox4.Text = "" Or TextBox14.Text = "" Then

        Else
            SalvaVolantino()
            clearOfferta()
            CancellaDatiVolantino()
            RiempiOfferte()
            assegnaProtocollo()
            RiempiVolantini()
            RiempiVolantini2()
            RiempiVolantiniStorico()
        End If

    End Sub

    ''' <summary>
    ''' Resets the whole flyer: the contents grid, TextBox5 and the three boxes Button1 requires,
    ''' and both dates to today.
    ''' </summary>
    Private Sub CancellaDatiVolantino()
        DataGridView2.Rows.Clear()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox14.Text = ""
        DateTimePicker1.Value = Date.Today
        DateTimePicker2.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Clears only the contents grid and keeps the header fields and dates.
    ''' </summary>
    Private Sub CancellaDatiVolantino2()
        DataGridView2.Rows.Clear()
    End Sub


    ''' <summary>
    ''' The flyer picked in the print list (DataGridView8) goes into DataGridView7, the rows that the
    ''' four print layouts read, in the layout of DataGridView5 (RiempiCampi); its validity date heads
    ''' the print.
    ''' </summary>
    Private Sub RiempiVolantiniStorico()
        DataGridView7.Rows.Clear()
        ' DataGridView7 was emptied first, so with no selected flyer the print rows stay empty.
        If DataGridView8.CurrentRow Is Nothing Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The flyer ID comes from grid column 0, and its validity date becomes DateTimePicker9's
        ' value.
        Dim Cmd As Common.DbCommand = Comando("SELECT Validità FROM VolantiniTot WHERE ID=?", CInt(DataGridView8.Item(0, DataGridView8.CurrentRow.Index).Value))
        DateTimePicker9.Value = Cmd.ExecuteScalar()
        ' Contents are matched on the protocol in grid column 2 and read in ascending ID order,
        ' which sets their print order.
        Cmd = Comando("SELECT * FROM ContenutoVolantini WHERE Protocollo=? ORDER BY ID", DataGridView8.Item(2, DataGridView8.CurrentRow.Index).Value.ToString)
        Dim Reader As Common.DbDataReader = Cmd.ExecuteReader
        ' Table column of each grid column, as RiempiCampi reads them; column 1 is the position.
        Dim Colonne() As Integer = {0, 0, 1, 2, 2, 3, 4, 5, 6, 7, 8, 14, 13, 12, 11, 10, 9, 20, 19, 18, 17, 16, 15, 21}
        While Reader.Read()
            ' Rows.Add returns the new row's index, so Riga is 0, 1, 2 and so on in read order.
            Dim Riga As Integer = DataGridView7.Rows.Add()
            For c As Integer = 0 To 23
                DataGridView7.Item(c, Riga).Value = Reader(Colonne(c)).ToString
            Next
            ' Column 1 is then overwritten with the 1-based position, so the third row read shows
            ' 3, whatever Colonne(1) pulled in.
            DataGridView7.Item(1, Riga).Value = Riga + 1
        End While
        Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Double-clicking any cell of a flyer rebuilds the print rows for that flyer.
    ''' </summary>
    Private Sub DataGridView8_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView8.CellDoubleClick
        RiempiVolantiniStorico()
    End Sub
End Class
