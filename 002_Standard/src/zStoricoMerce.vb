' Shows the stock-movement history of one item in a grid. Clicking the button runs storico on one
' MySQL connection, whose address, database and credentials come from text boxes on Principale.
' storico first builds a lookup from warehouse ID to name. It then finds the item by barcode or
' internal code and writes one described row per movement. Each query counts rows first, then
' reads exactly that many, so the grid rows can be added ahead of time.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Public Class zStoricoMerce
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";" _
   & "Persist Security Info=False")
    ''' <summary>
    ''' Shared by every query in storico, opened on first use and disposed when the form closes.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub zStoricoMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first grid column holds each movement's ID, which is stored but not shown.
        DataGridView1.Columns(0).Visible = False
    End Sub


    Private Sub zStoricoMerce_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        objConnection.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the placeholder text for IDs outside the array bounds, e.g. ID 7 when Max(ID) is 5,
    ''' instead of raising an index error.
    ''' </summary>
    Private Function nomeMagazzino(ByVal Mydata() As String, ByVal id As Integer) As String
        If id < 0 OrElse id > UBound(Mydata) Then Return "non più presente."
        Return Mydata(id)
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call storico()
    End Sub


    Private Sub storico()
        DataGridView1.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSql As String
        Dim objDataReader1 As MySqlDataReader
        Dim objDataReader2 As MySqlDataReader
        Dim objDataReaderA As MySqlDataReader
        Dim Mydata() As String
        Dim ris, risA, ris1, maxid As Integer


        strSql = "SELECT Max(ID) FROM Magazzino"
        Dim cmdA As New MySqlCommand(strSql, objConnection)
        objDataReaderA = cmdA.ExecuteReader
        objDataReaderA.Read()
        If Not objDataReaderA.IsDBNull(0) Then maxid = CInt(objDataReaderA.Item(0))
        objDataReaderA.Close()

        ' Example: Max(ID)=3 gives indices 0..3, and slots 0..2 get the placeholder. Each
        ' warehouse row then writes its name at the index equal to its ID, so deleted IDs keep the
        ' placeholder.
        ReDim Mydata(maxid)
        Dim i As Integer
        For i = 0 To maxid - 1
            Mydata(i) = "non più presente."
        Next


        strSql = "SELECT count(*) FROM Magazzino"
        Dim veri As New MySqlCommand(strSql, objConnection)
        objDataReader2 = veri.ExecuteReader
        objDataReader2.Read()
        risA = CInt(objDataReader2.Item(0))
        objDataReader2.Close()
        If risA > 0 Then
            strSql = "SELECT * FROM Magazzino "
            Dim fam1 As New MySqlCommand(strSql, objConnection)
            objDataReaderA = fam1.ExecuteReader
            For i = 0 To risA - 1
                objDataReaderA.Read()
                ' Column 0 is taken as the warehouse ID and column 1 as its name.
                Mydata(CInt(objDataReaderA.Item(0))) = objDataReaderA.Item(1).ToString()
            Next
            objDataReaderA.Close()
        End If


        Dim dato As String
        Dim temp1 As Object = TextBox1.Text
        Dim temp2 As Object = TextBox2.Text
        Dim codice As Object
        ' The first radio button searches by barcode from TextBox1, the other by internal code
        ' from TextBox2. The value is passed as a parameter, not concatenated.
        If RadioButton1.Checked = True Then
            dato = "CODBAR=@codice"
            codice = temp1
        Else
            dato = "CODINT=@codice"
            codice = temp2
        End If


        strSql = "SELECT count(*) FROM Merce WHERE " & dato
        Dim cmdB As New MySqlCommand(strSql, objConnection)
        cmdB.Parameters.AddWithValue("@codice", codice)
        objDataReader1 = cmdB.ExecuteReader
        objDataReader1.Read()
        ris = CInt(objDataReader1.Item(0))
        objDataReader1.Close()
        If ris > 0 Then
            strSql = "SELECT * FROM Merce WHERE " & dato
            Dim cmdD As New MySqlCommand(strSql, objConnection)
            cmdD.Parameters.AddWithValue("@codice", codice)
            objDataReaderA = cmdD.ExecuteReader
            ' When several items match, only the first row read is used: its ID and column 3 as
            ' the item's display text.
            objDataReaderA.Read()
            Dim id As Object = objDataReaderA.Item(0)
            Dim obj As Object = objDataReaderA.Item(3).ToString()
            objDataReaderA.Close()
            strSql = "SELECT count(*) FROM Movimenti WHERE Merce=" & id
            Dim cmd As New MySqlCommand(strSql, objConnection)
            objDataReader1 = cmd.ExecuteReader
            objDataReader1.Read()
            ris1 = CInt(objDataReader1.Item(0))
            objDataReader1.Close()
            If ris1 > 0 Then
                Dim lab As String = ""
                ' Adds all rows at once so that index i in the loop addresses the row for the i-th
                ' movement read.
                DataGridView1.Rows.Add(ris1)
                strSql = "SELECT * FROM Movimenti WHERE Merce=" & id
                Dim cmd2 As New MySqlCommand(strSql, objConnection)
                objDataReader1 = cmd2.ExecuteReader
                ' The Finally closes the reader even if a row fails, for example a date string
                ' shorter than 10 characters. Without it the shared connection would keep an open
                ' reader and block the next query.
                Try
                For i = 0 To ris1 - 1
                    objDataReader1.Read()
                    DataGridView1.Rows(i).Cells(0).Value = objDataReader1.Item(0)
                    DataGridView1.Rows(i).Cells(1).Value = objDataReader1.Item(2).ToString.Substring(0, 10)
                    ' CARICO names the warehouse in column 5, SCARICO the one in column 6, and
                    ' SPOSTAMENTO goes from column 5 to column 6. A type matching none of these
                    ' keeps the previous row's text in lab.
                    If objDataReader1.Item(3).ToString() = "CARICO" Then
                        lab = "Effettuato CARICO di n°" & objDataReader1.Item(4).ToString() & " ''" & obj & "'' nel magazzino " & nomeMagazzino(Mydata, CInt(objDataReader1.Item(5))).ToString.ToUpper
                    End If
                    If objDataReader1.Item(3).ToString() = "SCARICO" Then
                        lab = "Effettuato SCARICO di n°" & objDataReader1.Item(4).ToString() & " ''" & obj & "'' dal magazzino " & nomeMagazzino(Mydata, CInt(objDataReader1.Item(6))).ToString.ToUpper
                    End If
                    If objDataReader1.Item(3).ToString() = "SPOSTAMENTO" Then
                        lab = "Effettuato SPOSTAMENTO di n°" & objDataReader1.Item(4).ToString() & " ''" & obj & "'' dal magazzino " & nomeMagazzino(Mydata, CInt(objDataReader1.Item(5))).ToString.ToUpper & " al magazzino " & nomeMagazzino(Mydata, CInt(objDataReader1.Item(6))).ToString.ToUpper
                    End If
                    DataGridView1.Rows(i).Cells(2).Value = lab
                Next
                Finally
                    objDataReader1.Close()
                End Try
            End If
        End If
    End Sub
End Class
