' Loads up to five saved test records for the current client and page from the tables ProvaLAC1 to
' ProvaLAC5 into the form's date pickers and text boxes. When the form is shown, it resets all six
' date pickers to today, copies the page number from NumericUpDown1 into Pagina and calls
' CaricaLACpagina. Each CaricaProva method uses the form-level objConnection, IDCliente and
' Pagina. It opens the connection if needed and counts matching rows. It then either copies
' columns 2 to 21 of the first match into one date picker and nineteen text boxes, or resets those
' boxes to blanks and zero amounts, and closes the connection at the end.
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data
Imports System.Drawing.Printing

Imports System.Web.Mail
Imports System.Net.Mail
Partial Public Class ProveLAC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These control fields are declared WithEvents so that handlers in the form can attach to
    ''' their events through Handles clauses.
    ''' </summary>
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its value is the page number copied into Pagina when the form is shown.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button

    Private Sub ProveLAC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Handles Shown, which runs after the form is first displayed. Pagina is set before
    ''' CaricaLACpagina runs, and the CaricaProva loaders in this class filter their queries on that
    ''' same field.
    ''' </summary>
    Private Sub ProveLAC_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' On first display every picker starts at today. A loader that finds no saved row never
        ' touches its picker, so today stays shown in that case. No loader in this class writes
        ' DateTimePicker6.
        DateTimePicker1.Value = Date.Today
        DateTimePicker2.Value = Date.Today
        DateTimePicker3.Value = Date.Today
        DateTimePicker4.Value = Date.Today
        DateTimePicker5.Value = Date.Today
        DateTimePicker6.Value = Date.Today

        Pagina = NumericUpDown1.Value
        CaricaLACpagina()
    End Sub

    ''' <summary>
    ''' Fills the first test block from ProvaLAC1. DateTimePicker2 gets column 2, and the text boxes
    ''' get columns 3 to 21 in the order listed, which does not follow the box numbering (TextBox72
    ''' is column 3, TextBox73 is column 21).
    ''' </summary>
    Private Sub CaricaProva1()
        ' The connection is opened only when closed, because calling Open on a connection that is
        ' already open throws.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Rec As Integer

        ' OleDb parameters are positional: the two question marks bind in the order the parameters
        ' are added, and the name passed to AddWithValue is not used. IDCliente must therefore be
        ' added before Pagina.
        query = "SELECT count(*) FROM ProvaLAC1 WHERE Cliente=? AND Pagina=?"
        objCommand = New OleDbCommand(query, objConnection)
        objCommand.Parameters.AddWithValue("?", IDCliente)
        objCommand.Parameters.AddWithValue("?", Pagina)

        ' COUNT(*) returns exactly one row, so a single Read is enough and column 0 holds the
        ' number of matching records.
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Rec = CInt(objReader(0))

        ' The count reader is closed before the second command runs on the same connection, since
        ' an ADO.NET connection allows only one open data reader at a time.
        objReader.Close()

        ' Zero matches takes the reset branch. With several matches, only the first row returned
        ' by the SELECT is used.
        If Rec > 0 Then

            query = "SELECT * FROM ProvaLAC1 WHERE Cliente=? AND Pagina=?"
            Dim objCommand2 As New OleDbCommand(query, objConnection)
            objCommand2.Parameters.AddWithValue("?", IDCliente)
            objCommand2.Parameters.AddWithValue("?", Pagina)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()
            Try
            ' The count above means a row is expected here. Columns 0 and 1 of SELECT * are
            ' skipped, and columns 2 to 21 are copied.
            objReader2.Read()

            'Popolo TextBox
            DateTimePicker2.Value = objReader2(2)
            ' Reader values are Object and are assigned straight to Text, so Visual Basic converts
            ' each one to a string at run time.
            TextBox72.Text = objReader2(3)
            TextBox71.Text = objReader2(4)
            TextBox69.Text = objReader2(5)
            TextBox68.Text = objReader2(6)
            TextBox67.Text = objReader2(7)
            TextBox91.Text = objReader2(8)
            TextBox64.Text = objReader2(9)
            TextBox63.Text = objReader2(10)
            TextBox85.Text = objReader2(11)
            TextBox61.Text = objReader2(12)
            TextBox60.Text = objReader2(13)
            TextBox58.Text = objReader2(14)
            TextBox57.Text = objReader2(15)
            TextBox56.Text = objReader2(16)
            TextBox92.Text = objReader2(17)
            TextBox53.Text = objReader2(18)
            TextBox52.Text = objReader2(19)
            TextBox86.Text = objReader2(20)
            TextBox73.Text = objReader2(21)
            Finally
                ' The Finally runs even if a field assignment throws, so the reader and connection
                ' are still closed. The state check after the If then finds the connection already
                ' closed.
                objReader2.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            ' With no saved record, columns 3, 4, 11, 12, 13, 20 and 21 clear to empty, and the
            ' other twelve boxes get a zero amount written with a comma decimal. For example,
            ' TextBox72 (column 3) becomes empty and TextBox69 (column 5) becomes 0,00.
            TextBox72.Text = ""
            TextBox71.Text = ""
            TextBox69.Text = "0,00"
            TextBox68.Text = "0,00"
            TextBox67.Text = "0,00"
            TextBox91.Text = "0,00"
            TextBox64.Text = "0,00"
            TextBox63.Text = "0,00"
            TextBox85.Text = ""
            TextBox61.Text = ""
            TextBox60.Text = ""
            TextBox58.Text = "0,00"
            TextBox57.Text = "0,00"
            TextBox56.Text = "0,00"
            TextBox92.Text = "0,00"
            TextBox53.Text = "0,00"
            TextBox52.Text = "0,00"
            TextBox86.Text = ""
            TextBox73.Text = ""

        End If


        ' This closes the connection for the reset branch, which has no Finally of its own. In the
        ' found branch the connection is already closed, so this check does nothing.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same steps against ProvaLAC2, but its date goes into DateTimePicker1, not DateTimePicker2.
    ''' The column-to-box pattern matches CaricaProva1: TextBox3 takes column 3 and TextBox21 takes
    ''' column 21.
    ''' </summary>
    Private Sub CaricaProva2()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Rec As Integer

        ' Client first, then page, matching the order of the two placeholders.
        query = "SELECT count(*) FROM ProvaLAC2 WHERE Cliente=? AND Pagina=?"
        objCommand = New OleDbCommand(query, objConnection)
        objCommand.Parameters.AddWithValue("?", IDCliente)
        objCommand.Parameters.AddWithValue("?", Pagina)

        ' COUNT(*) yields one row whose column 0 is the number of ProvaLAC2 records for this
        ' client and page.
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Rec = CInt(objReader(0))

        ' Released before objCommand2 opens its own reader on the shared connection.
        objReader.Close()

        If Rec > 0 Then

            query = "SELECT * FROM ProvaLAC2 WHERE Cliente=? AND Pagina=?"
            Dim objCommand2 As New OleDbCommand(query, objConnection)
            objCommand2.Parameters.AddWithValue("?", IDCliente)
            objCommand2.Parameters.AddWithValue("?", Pagina)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()
            Try
            ' Only the first matching row is read, and any further rows for the same client and
            ' page are ignored.
            objReader2.Read()

            'Popolo TextBox
            DateTimePicker1.Value = objReader2(2)
            TextBox3.Text = objReader2(3)
            TextBox4.Text = objReader2(4)
            TextBox5.Text = objReader2(5)
            TextBox7.Text = objReader2(6)
            TextBox9.Text = objReader2(7)
            TextBox2.Text = objReader2(8)
            TextBox12.Text = objReader2(9)
            TextBox13.Text = objReader2(10)
            TextBox11.Text = objReader2(11)
            TextBox14.Text = objReader2(12)
            TextBox15.Text = objReader2(13)
            TextBox16.Text = objReader2(14)
            TextBox17.Text = objReader2(15)
            TextBox18.Text = objReader2(16)
            TextBox1.Text = objReader2(17)
            TextBox19.Text = objReader2(18)
            TextBox20.Text = objReader2(19)
            TextBox10.Text = objReader2(20)
            TextBox21.Text = objReader2(21)
            Finally
                ' Closing here covers both a normal pass and an exception while copying fields.
                objReader2.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            ' The reset pattern matches CaricaProva1 column for column. For example, TextBox3 and
            ' TextBox4 (columns 3 and 4) clear to empty, while TextBox5 (column 5) gets 0,00.
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = "0,00"
            TextBox7.Text = "0,00"
            TextBox9.Text = "0,00"
            TextBox2.Text = "0,00"
            TextBox12.Text = "0,00"
            TextBox13.Text = "0,00"
            TextBox11.Text = ""
            TextBox14.Text = ""
            TextBox15.Text = ""
            TextBox16.Text = "0,00"
            TextBox17.Text = "0,00"
            TextBox18.Text = "0,00"
            TextBox1.Text = "0,00"
            TextBox19.Text = "0,00"
            TextBox20.Text = "0,00"
            TextBox10.Text = ""
            TextBox21.Text = ""
        End If

        ' Needed for the reset path. After the found path, the Finally has already closed the
        ' connection, so the state check skips the call.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads ProvaLAC3 into DateTimePicker3 and nineteen boxes from TextBox22 to TextBox42.
    ''' TextBox24 takes column 3 and TextBox42 takes column 21, again not in box-number order.
    ''' </summary>
    Private Sub CaricaProva3()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Rec As Integer

        ' Same count-then-select pattern: the count decides between copying a record and resetting
        ' the fields.
        query = "SELECT count(*) FROM ProvaLAC3 WHERE Cliente=? AND Pagina=?"
        objCommand = New OleDbCommand(query, objConnection)
        objCommand.Parameters.AddWithValue("?", IDCliente)
        objCommand.Parameters.AddWithValue("?", Pagina)

        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Rec = CInt(objReader(0))

        ' The count reader must be closed first, or the next ExecuteReader on this connection
        ' fails.
        objReader.Close()

        If Rec > 0 Then

            query = "SELECT * FROM ProvaLAC3 WHERE Cliente=? AND Pagina=?"
            Dim objCommand2 As New OleDbCommand(query, objConnection)
            objCommand2.Parameters.AddWithValue("?", IDCliente)
            objCommand2.Parameters.AddWithValue("?", Pagina)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()
            Try
            ' Columns 0 and 1 are not copied into any control.
            objReader2.Read()

            'Popolo TextBox
            DateTimePicker3.Value = objReader2(2)
            TextBox24.Text = objReader2(3)
            TextBox25.Text = objReader2(4)
            TextBox26.Text = objReader2(5)
            TextBox28.Text = objReader2(6)
            TextBox30.Text = objReader2(7)
            TextBox23.Text = objReader2(8)
            TextBox33.Text = objReader2(9)
            TextBox34.Text = objReader2(10)
            TextBox32.Text = objReader2(11)
            TextBox35.Text = objReader2(12)
            TextBox36.Text = objReader2(13)
            TextBox37.Text = objReader2(14)
            TextBox38.Text = objReader2(15)
            TextBox39.Text = objReader2(16)
            TextBox22.Text = objReader2(17)
            TextBox40.Text = objReader2(18)
            TextBox41.Text = objReader2(19)
            TextBox31.Text = objReader2(20)
            TextBox42.Text = objReader2(21)
            Finally
                ' Closes the reader and the connection whether or not the copy succeeded.
                objReader2.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            ' The picker keeps whatever date it last held, because only the text boxes are reset
            ' here.
            TextBox24.Text = ""
            TextBox25.Text = ""
            TextBox26.Text = "0,00"
            TextBox28.Text = "0,00"
            TextBox30.Text = "0,00"
            TextBox23.Text = "0,00"
            TextBox33.Text = "0,00"
            TextBox34.Text = "0,00"
            TextBox32.Text = ""
            TextBox35.Text = ""
            TextBox36.Text = ""
            TextBox37.Text = "0,00"
            TextBox38.Text = "0,00"
            TextBox39.Text = "0,00"
            TextBox22.Text = "0,00"
            TextBox40.Text = "0,00"
            TextBox41.Text = "0,00"
            TextBox31.Text = ""
            TextBox42.Text = ""
        End If

        ' Closes the connection left open by the reset branch. After the found branch it is
        ' already closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads ProvaLAC4 into DateTimePicker4 and nineteen boxes between TextBox43 and TextBox78.
    ''' TextBox45 takes column 3 and TextBox78 takes column 21.
    ''' </summary>
    Private Sub CaricaProva4()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Rec As Integer

        ' Parameter order again follows the placeholders: IDCliente for Cliente, then Pagina.
        query = "SELECT count(*) FROM ProvaLAC4 WHERE Cliente=? AND Pagina=?"
        objCommand = New OleDbCommand(query, objConnection)
        objCommand.Parameters.AddWithValue("?", IDCliente)
        objCommand.Parameters.AddWithValue("?", Pagina)

        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Rec = CInt(objReader(0))

        objReader.Close()

        ' A positive count chooses the copy branch, and zero chooses the reset branch.
        If Rec > 0 Then

            query = "SELECT * FROM ProvaLAC4 WHERE Cliente=? AND Pagina=?"
            Dim objCommand2 As New OleDbCommand(query, objConnection)
            objCommand2.Parameters.AddWithValue("?", IDCliente)
            objCommand2.Parameters.AddWithValue("?", Pagina)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()
            Try
            ' The count check precedes this Read, so a matching row is expected. Only its columns
            ' 2 to 21 are used.
            objReader2.Read()

            'Popolo TextBox
            DateTimePicker4.Value = objReader2(2)
            TextBox45.Text = objReader2(3)
            TextBox46.Text = objReader2(4)
            TextBox47.Text = objReader2(5)
            TextBox49.Text = objReader2(6)
            TextBox51.Text = objReader2(7)
            TextBox44.Text = objReader2(8)
            TextBox59.Text = objReader2(9)
            TextBox62.Text = objReader2(10)
            TextBox55.Text = objReader2(11)
            TextBox65.Text = objReader2(12)
            TextBox66.Text = objReader2(13)
            TextBox70.Text = objReader2(14)
            TextBox74.Text = objReader2(15)
            TextBox75.Text = objReader2(16)
            TextBox43.Text = objReader2(17)
            TextBox76.Text = objReader2(18)
            TextBox77.Text = objReader2(19)
            TextBox54.Text = objReader2(20)
            TextBox78.Text = objReader2(21)
            Finally
                ' Runs on success and on failure of the field copy.
                objReader2.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            ' With no record, TextBox45 and TextBox46 (columns 3 and 4) clear to empty, while
            ' TextBox47 (column 5) becomes 0,00, following the same seven-blank, twelve-zero split
            ' as the other loaders.
            TextBox45.Text = ""
            TextBox46.Text = ""
            TextBox47.Text = "0,00"
            TextBox49.Text = "0,00"
            TextBox51.Text = "0,00"
            TextBox44.Text = "0,00"
            TextBox59.Text = "0,00"
            TextBox62.Text = "0,00"
            TextBox55.Text = ""
            TextBox65.Text = ""
            TextBox66.Text = ""
            TextBox70.Text = "0,00"
            TextBox74.Text = "0,00"
            TextBox75.Text = "0,00"
            TextBox43.Text = "0,00"
            TextBox76.Text = "0,00"
            TextBox77.Text = "0,00"
            TextBox54.Text = ""
            TextBox78.Text = ""

        End If

        ' Ensures the reset branch also leaves the connection closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads ProvaLAC5 into DateTimePicker5 and nineteen boxes from TextBox79 to TextBox105.
    ''' TextBox81 takes column 3 and TextBox105 takes column 21.
    ''' </summary>
    Private Sub CaricaProva5()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim query As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Rec As Integer

        ' The count uses the same client and page filter as the SELECT that follows, so a positive
        ' count means the SELECT is expected to return a row.
        query = "SELECT count(*) FROM ProvaLAC5 WHERE Cliente=? AND Pagina=?"
        objCommand = New OleDbCommand(query, objConnection)
        objCommand.Parameters.AddWithValue("?", IDCliente)
        objCommand.Parameters.AddWithValue("?", Pagina)

        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Rec = CInt(objReader(0))

        ' Closed before the second reader is opened on the same connection.
        objReader.Close()

        If Rec > 0 Then

            query = "SELECT * FROM ProvaLAC5 WHERE Cliente=? AND Pagina=?"
            Dim objCommand2 As New OleDbCommand(query, objConnection)
            objCommand2.Parameters.AddWithValue("?", IDCliente)
            objCommand2.Parameters.AddWithValue("?", Pagina)

            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader()
            Try
            ' The first matching row supplies the date in column 2 and the nineteen text values in
            ' columns 3 to 21.
            objReader2.Read()

            'Popolo TextBox
            DateTimePicker5.Value = objReader2(2)
            TextBox81.Text = objReader2(3)
            TextBox82.Text = objReader2(4)
            TextBox83.Text = objReader2(5)
            TextBox89.Text = objReader2(6)
            TextBox93.Text = objReader2(7)
            TextBox80.Text = objReader2(8)
            TextBox96.Text = objReader2(9)
            TextBox97.Text = objReader2(10)
            TextBox95.Text = objReader2(11)
            TextBox98.Text = objReader2(12)
            TextBox99.Text = objReader2(13)
            TextBox100.Text = objReader2(14)
            TextBox101.Text = objReader2(15)
            TextBox102.Text = objReader2(16)
            TextBox79.Text = objReader2(17)
            TextBox103.Text = objReader2(18)
            TextBox104.Text = objReader2(19)
            TextBox94.Text = objReader2(20)
            TextBox105.Text = objReader2(21)
            Finally
                ' Cleanup that runs even if an assignment above throws.
                objReader2.Close()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            ' Same reset split as the other loaders: columns 3, 4, 11, 12, 13, 20 and 21 empty,
            ' and the rest 0,00.
            TextBox81.Text = ""
            TextBox82.Text = ""
            TextBox83.Text = "0,00"
            TextBox89.Text = "0,00"
            TextBox93.Text = "0,00"
            TextBox80.Text = "0,00"
            TextBox96.Text = "0,00"
            TextBox97.Text = "0,00"
            TextBox95.Text = ""
            TextBox98.Text = ""
            TextBox99.Text = ""
            TextBox100.Text = "0,00"
            TextBox101.Text = "0,00"
            TextBox102.Text = "0,00"
            TextBox79.Text = "0,00"
            TextBox103.Text = "0,00"
            TextBox104.Text = "0,00"
            TextBox94.Text = ""
            TextBox105.Text = ""

        End If

        ' The final close covers the reset branch. After the found branch the connection is
        ' already closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

End Class
