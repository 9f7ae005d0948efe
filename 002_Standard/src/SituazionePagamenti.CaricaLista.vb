' Fills DataGridView4 with the Scadenzario rows whose Cliente equals the ID field, colours each
' row by its column 11 flag, and writes a count message to Label5. It opens the shared
' objConnection if closed, counts the matching rows, adds that many blank grid rows, then fills
' them from a second query; the Finally block closes the reader and the connection.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class SituazionePagamenti
    Private ID As Integer
    Private Cliente As String


    Private Sub caricalista()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String
        Dim objCommand As OleDb.OleDbCommand
        Dim objReader As OleDb.OleDbDataReader = Nothing
        Dim dato As Integer
        Dim Dataprov As Date
        Dim Dataprov2 As Date
        Try
        DataGridView4.Rows.Clear()
        strSQL = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & ""
        objCommand = New OleDb.OleDbCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        dato = objReader.Item(0)
        objReader.Close()
        If dato > 0 Then
            ' This overload adds dato empty rows at once, so rows 0 to dato-1 exist before the
            ' loop writes cells by index.
            DataGridView4.Rows.Add(dato)
            If dato > 1 Then
                Label5.Text = dato & " elementi trovati"
            Else
                Label5.Text = "1 elemento trovato"
            End If
            strSQL = "SELECT * FROM Scadenzario WHERE Cliente=" & ID & ""
            objCommand = New OleDb.OleDbCommand(strSQL, objConnection)
            objReader = objCommand.ExecuteReader()
            ' The loop reads exactly the count from the first query, so it expects the second
            ' query to return that many rows.
            For i = 0 To dato - 1
                objReader.Read()
                DataGridView4.Rows(i).Cells(0).Value = objReader.Item(0)
                DataGridView4.Rows(i).Cells(1).Value = objReader.Item(4)
                Dataprov = objReader.Item(1)
                ' Built without zero padding, so day 5 of month 3 becomes "5/3/" followed by the
                ' year.
                DataGridView4.Rows(i).Cells(3).Value = Dataprov.Date.Day & "/" & Dataprov.Date.Month & "/" & Dataprov.Date.Year
                Dataprov2 = objReader.Item(10)
                DataGridView4.Rows(i).Cells(2).Value = Dataprov2.Date.Day & "/" & Dataprov2.Date.Month & "/" & Dataprov2.Date.Year
                ' Columns 6 to 9 are joined with no separator between them.
                DataGridView4.Rows(i).Cells(4).Value = objReader.Item(6).ToString & objReader.Item(7).ToString & objReader.Item(8).ToString & objReader.Item(9).ToString

                ' Only an exact "S" gives green; any other value, empty included, gives red.
                If objReader.Item(11).ToString = "S" Then
                    For clmnIdx As Integer = 0 To 4
                        DataGridView4(clmnIdx, i).Style.ForeColor = Color.Green
                    Next
                Else
                    For clmnIdx As Integer = 0 To 4
                        DataGridView4(clmnIdx, i).Style.ForeColor = Color.Red
                    Next
                End If
            Next
            objReader.Close()
        Else
            Label5.Text = "Nessun elemento trovato"
        End If
        Finally
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        ' The connection is closed after every call, which is why the method reopens it at its
        ' start.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub



End Class
