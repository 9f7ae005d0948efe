' Shows the movement history of one goods item in a grid when the search button is clicked. It
' first builds an array of warehouse names indexed by warehouse ID, then finds the item by barcode
' or internal code, then turns each of its movement rows into a readable sentence. The MySQL
' connection is opened on the first search, reused by later searches and closed only when the form
' closes.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class zStoricoMerce
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built from the main form's text boxes when this form is created, so
    ''' later edits to those boxes do not affect an already open instance.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Column 0 receives the movement ID in storico, so it is kept but hidden.
    ''' </summary>
    Private Sub StoricoMerce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Nascondo la prima colonna della griglia
        DataGridView1.Columns(0).Visible = False
    End Sub

    Private Sub StoricoMerce_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        objConnection.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        storico()
    End Sub

    Private Sub storico()
        Dim numMovimenti, numMerce As Integer

        'PULISCO LA GRIGLIA
        DataGridView1.Rows.Clear()

        ' The connection stays open after each search and is reused by the next click until the form closes.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQL3 As String = "SELECT Max(ID) FROM Magazzino"
        Dim cmd3 As New MySqlCommand(SQL3, objConnection)
        ' The highest warehouse ID, not the row count, sizes the name array so every existing ID
        ' can be used directly as an index.
        Dim myReader3 As MySqlDataReader = cmd3.ExecuteReader()
        myReader3.Read()
        Dim num_sii As Integer = CInt(myReader3(0))
        myReader3.Close()
        ' VB array bounds are inclusive, so this gives num_sii+1 slots: with a max ID of 5 there
        ' are slots 0 to 5.
        Dim numMagazzini(num_sii) As String
        ' Slots up to num_sii-1 get the placeholder for deleted warehouses; slot num_sii is always
        ' overwritten below, because that ID exists.
        For i As Integer = 0 To num_sii - 1
            numMagazzini(i) = "non più presente."
        Next

        Dim SQL As String = "SELECT count(*) FROM Magazzino"
        Dim cmd As New MySqlCommand(SQL, objConnection)
        Dim myReader As MySqlDataReader = cmd.ExecuteReader()
        myReader.Read()
        Dim num_siiMax1 As Integer = CInt(myReader(0))
        myReader.Close()

        If num_siiMax1 > 0 Then
            Dim SQL1 As String = "SELECT * FROM Magazzino "
            Dim cmd1 As New MySqlCommand(SQL1, objConnection)
            Dim myReader1 As MySqlDataReader = cmd1.ExecuteReader()
            ' Reads exactly as many rows as counted, taking column 0 as the ID and column 1 as the
            ' name.
            For i As Integer = 0 To num_siiMax1 - 1
                myReader1.Read()
                numMagazzini(CInt(myReader1(0))) = myReader1(1).ToString
            Next
            myReader1.Close()
        End If

        Dim primoParam, secondoParam As Object
        primoParam = TextBox1.Text
        secondoParam = TextBox2.Text
        Dim stringaQuery As String
        Dim valoreCodice As Object
        ' Only the column name is concatenated into the query; the searched value always goes in
        ' as the @codice parameter.
        If RadioButton1.Checked = True Then
            stringaQuery = "CODBAR=@codice"
            valoreCodice = primoParam
        Else
            stringaQuery = "CODINT=@codice"
            valoreCodice = secondoParam
        End If

        Dim SQL2 As String = "SELECT count(*) FROM Merce WHERE " & stringaQuery
        Dim cmd2 As New MySqlCommand(SQL2, objConnection)
        cmd2.Parameters.AddWithValue("@codice", valoreCodice)
        Dim myReader2 As MySqlDataReader = cmd2.ExecuteReader()
        myReader2.Read()
        numMerce = CInt(myReader2(0))
        myReader2.Close()

        'INIZIO _____________________________________________________________________________________
        If numMerce > 0 Then
            Dim SQL4 As String = "SELECT * FROM Merce WHERE " & stringaQuery
            Dim cmd5 As New MySqlCommand(SQL4, objConnection)
            cmd5.Parameters.AddWithValue("@codice", valoreCodice)
            Dim myReader5 As MySqlDataReader = cmd5.ExecuteReader()
            ' Only the first matching item is used if several share the code; column 0 is its ID
            ' and column 3 its description.
            myReader5.Read()
            Dim merceID, descrizione
            merceID = myReader5(0)
            descrizione = myReader5(3).ToString
            myReader5.Close()

            ' merceID comes from the database row, not from user input, and is concatenated
            ' directly.
            SQL = "SELECT count(*) FROM Movimenti WHERE Merce=" & merceID
            cmd = New MySqlCommand(SQL, objConnection)
            myReader = cmd.ExecuteReader()
            myReader.Read()
            numMovimenti = CInt(myReader(0))
            myReader.Close()

            If numMovimenti > 0 Then
                Dim text As String
                text = ""
                ' Creates all rows up front so the loop can fill them by index j.
                DataGridView1.Rows.Add(numMovimenti)
                Dim SQL1 As String = "SELECT * FROM Movimenti WHERE Merce=" & merceID
                Dim cmd1 As New MySqlCommand(SQL1, objConnection)
                Dim myReader1 As MySqlDataReader = cmd1.ExecuteReader()
                Try
                For j As Integer = 0 To numMovimenti - 1
                    myReader1.Read()
                    DataGridView1.Rows.Item(j).Cells(0).Value = myReader1(0)
                    ' Keeps the first ten characters of the text of column 2; a shorter text makes
                    ' Substring throw.
                    DataGridView1.Rows.Item(j).Cells(1).Value = myReader1(2).ToString.Substring(0, 10)
                    ' text is not reset per row, so a type matching none of the three cases
                    ' repeats the previous row's sentence, or stays empty on the first row. CARICO
                    ' names the warehouse in column 5, SCARICO the one in column 6, and
                    ' SPOSTAMENTO both.
                    If myReader1(3).ToString() = "CARICO" Then
                        text = "Effettuato CARICO di n°" & myReader1(4).ToString() & " ''" & descrizione & "'' nel magazzino " & nomeMagazzino(numMagazzini, CInt(myReader1(5))).ToString.ToUpper()
                    End If
                    If myReader1(3).ToString() = "SCARICO" Then
                        text = "Effettuato SCARICO di n°" & myReader1(4).ToString() & " ''" & descrizione & "'' dal magazzino " & nomeMagazzino(numMagazzini, CInt(myReader1(6))).ToString.ToUpper()
                    End If
                    If myReader1(3).ToString() = "SPOSTAMENTO" Then
                        text = "Effettuato SPOSTAMENTO di n°" & myReader1(4).ToString() & " ''" & descrizione & "'' dal magazzino " & nomeMagazzino(numMagazzini, CInt(myReader1(5))).ToString.ToUpper() & " al magazzino " & nomeMagazzino(numMagazzini, CInt(myReader1(6))).ToString.ToUpper()
                    End If

                    DataGridView1.Rows.Item(j).Cells(2).Value = text
                Next
                Finally
                ' The reader must be closed even if filling fails, otherwise the shared connection
                ' cannot run the next search's commands.
                myReader1.Close()
                End Try
            End If
        End If
        'FINE PER MULTIMAGAZZINO ____________________________________________________________________

    End Sub

    ''' <summary>
    ''' IDs at or beyond the array length fall back to the placeholder. For example, with 6 slots,
    ''' ID 7 returns "non più presente." instead of throwing.
    ''' </summary>
    Private Function nomeMagazzino(ByVal numMagazzini() As String, ByVal id As Integer) As String
        If id < numMagazzini.Length Then
            Return numMagazzini(id)
        End If
        Return "non più presente."
    End Function

End Class
