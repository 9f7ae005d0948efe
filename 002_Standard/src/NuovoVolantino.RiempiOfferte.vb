' Lists the flyer offers whose title contains the text typed in TextBox1, filling DataGridView1
' when Button4 is clicked. RiempiOfferte clears the grid and opens the shared objConnection if it
' is closed. It then runs a count query and a row query with the same title filter, and the count
' decides how many rows are read into the grid. The connection is closed at the end whenever it is
' open, so it is left closed even if it was already open on entry. The WithEvents fields hold
' controls of the same form, declared in this part of the partial class.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Being WithEvents, these columns, boxes, pickers, print documents and dialogs can be the
    ''' target of Handles clauses in any part of the partial class.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn117 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn118 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn119 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn120 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn121 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn122 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn123 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn124 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn125 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn126 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn127 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn128 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn129 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn130 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn131 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn132 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn133 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn134 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn135 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn136 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn137 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn138 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox93 As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox92 As System.Windows.Forms.TextBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker13 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker14 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker12 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker11 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents TextBox94 As System.Windows.Forms.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog2 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument3 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog3 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPreviewDialog4 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument4 As System.Drawing.Printing.PrintDocument

#Region "Documento con Parentesi Tra prezzi"

    ''' <summary>
    ''' Each click rebuilds the whole list, because RiempiOfferte clears the grid before adding
    ''' rows, so repeated clicks never pile up duplicates.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RiempiOfferte()
    End Sub
    Private Sub RiempiOfferte()
        ' Clearing first keeps the grid's row indices aligned with the loop counter i used below
        ' when the cells are filled.
        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '*************************************************************************
        'sezione aggiunta per creare le quote con le offerte
        Dim objCommand As Common.DbCommand
        Dim strquery As Object
        Dim descrizione As String
        ' The matching rows are counted before they are read, because the loop below reads exactly
        ' this many records rather than reading until the reader runs out.
        strquery = "SELECT count(*) FROM OfferteVolantini WHERE Titolo Like ?"
        objCommand = Comando(strquery, "%" & TextBox1.Text & "%")
        ' The values of Comando are bound to the ? placeholders in their order. Typing "sole"
        ' searches for "%sole%", a match anywhere in the title.
        Dim myReader1 As Common.DbDataReader = objCommand.ExecuteReader
        Dim numeroitemrows As Integer

        Dim numeroitem As Integer
        myReader1.Read()
        ' The count arrives as the first column of the single result row and is stored as an
        ' Integer. A count of 0 skips the second query entirely, leaving the grid empty.
        numeroitemrows = myReader1(0)
        ' The first reader is closed before the second command executes, since a MySQL connection
        ' allows only one open data reader at a time.
        myReader1.Close()
        If numeroitemrows > 0 Then
            ' The filter repeats the count query's filter with the same bound value, so the number
            ' of records returned matches numeroitemrows.
            strquery = "SELECT * FROM OfferteVolantini WHERE Titolo Like ?"
            Dim quantita As String
            Dim objCommand2 As Common.DbCommand = Comando(strquery, "%" & TextBox1.Text & "%")
            Dim myReader2 As Common.DbDataReader = objCommand2.ExecuteReader
            ' For example, with three matching offers, i runs 0, 1, 2, and each pass reads one
            ' record and fills grid row i.
            For i = 0 To numeroitemrows - 1 Step 1
                myReader2.Read()
                ' Only the first three columns of SELECT * are used, so their meaning depends on
                ' the column order of OfferteVolantini, and the grid's columns 0 to 2 receive them
                ' in that order.
                numeroitem = myReader2(0)
                descrizione = myReader2(1).ToString
                quantita = myReader2(2).ToString
                ' One row is appended per record. Because the grid was emptied at the start, the
                ' new row sits at index i, which the Item calls below rely on.
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, i).Value = myReader2(0)
                DataGridView1.Item(1, i).Value = myReader2(1)
                DataGridView1.Item(2, i).Value = myReader2(2)
            Next
            ' The row reader is closed here, before the connection, while the count reader was
            ' already closed earlier.
            myReader2.Close()
        End If
        ' The connection is closed whenever it is open, whatever its state was on entry, so later
        ' code that needs it must open it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
    End Sub
#End Region

End Class
