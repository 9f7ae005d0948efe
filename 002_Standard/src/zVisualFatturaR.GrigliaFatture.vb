' Lists invoices from FattureR whose Numerazione is empty, filtered by a year chosen in
' ComboBox10, and loads the selected invoice's data into the form. filtroanno fills ComboBox10
' with the distinct years, newest first; selecting one raises ComboBox10_SelectedIndexChanged,
' which rebuilds DataGridView4 through riempiGRIGLIAfatture. Clicking a grid row copies its year,
' number and two other cells into the editing controls and calls caricadatifattura.
' riempicampicliente finds the invoice ID from the same year and number and copies the customer
' row from ClienteFatturaR into text boxes. sistemadecimaliLOAD pads amounts shown in three other
' grids to two comma-separated decimals.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A second connection built from the same settings in Principale's text boxes, read when the
    ''' form is created. riempiGRIGLIAfatture keeps its outer invoice reader open on this connection
    ''' while it runs one customer query per invoice on objConnection, since a MySQL connection
    ''' allows only one open reader at a time.
    ''' </summary>
    Dim objConnectionbis As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Holds the distinct invoice years loaded by filtroanno; its selection drives the filter in
    ''' riempiGRIGLIAfatture.
    ''' </summary>
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Invoice list filled by riempiGRIGLIAfatture; cells 0, 1, 3 and 4 are read back by
    ''' DataGridView4_MouseClick.
    ''' </summary>
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Rewrites amount strings in place so each shows two decimals after a comma: cells 4, 5, 7 and
    ''' 8 of row riga in DataGridView1, the first four rows of DataGridView2 and the first row of
    ''' DataGridView3. Each cell goes through the same test on how many commas it has and where the
    ''' last one sits.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim tempo As String = ""
        Dim tempo2 As String = ""
        tempo = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma: "12,5" has its comma second from the end and becomes "12,50", "12,"
        ' becomes "12,00", and "12,50" or "12,345" stay as they are, since nothing is ever cut
        ' off.
        If UBound(Split(tempo, ",")) = 1 Then
            If tempo.LastIndexOf(",") = tempo.Length - 2 Then
                tempo2 = "0"
            ElseIf tempo.LastIndexOf(",") = tempo.Length - 1 Then
                tempo2 = "00"
            Else
                tempo2 = ""
            End If
        Else
            ' No comma, or more than one, appends ",00", so "12" becomes "12,00" and "1,2,3"
            ' becomes "1,2,3,00".
            tempo2 = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = tempo & tempo2
        tempo = DataGridView1.Rows(riga).Cells(5).Value
        tempo2 = ""
        If UBound(Split(tempo, ",")) = 1 Then
            If tempo.LastIndexOf(",") = tempo.Length - 2 Then
                tempo2 = "0"
            ElseIf tempo.LastIndexOf(",") = tempo.Length - 1 Then
                tempo2 = "00"
            Else
                tempo2 = ""
            End If
        Else
            tempo2 = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = tempo & tempo2

        tempo = DataGridView1.Rows(riga).Cells(7).Value
        tempo2 = ""
        If UBound(Split(tempo, ",")) = 1 Then
            If tempo.LastIndexOf(",") = tempo.Length - 2 Then
                tempo2 = "0"
            ElseIf tempo.LastIndexOf(",") = tempo.Length - 1 Then
                tempo2 = "00"
            Else
                tempo2 = ""
            End If
        Else
            tempo2 = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = tempo & tempo2

        tempo = DataGridView1.Rows(riga).Cells(8).Value
        tempo2 = ""
        If UBound(Split(tempo, ",")) = 1 Then
            If tempo.LastIndexOf(",") = tempo.Length - 2 Then
                tempo2 = "0"
            ElseIf tempo.LastIndexOf(",") = tempo.Length - 1 Then
                tempo2 = "00"
            Else
                tempo2 = ""
            End If
        Else
            tempo2 = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = tempo & tempo2

        tempo = ""
        ' Goes over rows 0 to 3 and columns 0, 2 and 3 of DataGridView2; column 1 is skipped and
        ' left untouched. The grid must have at least four rows and four columns.
        For I = 0 To 3
            For Y = 0 To 3
                If Y <> 1 Then
                    tempo = DataGridView2.Rows(I).Cells(Y).Value
                    tempo2 = ""
                    If UBound(Split(tempo, ",")) = 1 Then
                        If tempo.LastIndexOf(",") = tempo.Length - 2 Then
                            tempo2 = "0"
                        ElseIf tempo.LastIndexOf(",") = tempo.Length - 1 Then
                            tempo2 = "00"
                        Else
                            tempo2 = ""
                        End If
                    Else
                        tempo2 = ",00"
                    End If
                    DataGridView2.Rows(I).Cells(Y).Value = tempo & tempo2
                End If
            Next
        Next

        tempo = ""
        ' Only the first two cells of row 0 in DataGridView3 are padded.
        For I = 0 To 1
            tempo = DataGridView3.Rows(0).Cells(I).Value
            tempo2 = ""
            If UBound(Split(tempo, ",")) = 1 Then
                If tempo.LastIndexOf(",") = tempo.Length - 2 Then
                    tempo2 = "0"
                ElseIf tempo.LastIndexOf(",") = tempo.Length - 1 Then
                    tempo2 = "00"
                Else
                    tempo2 = ""
                End If
            Else
                tempo2 = ",00"
            End If
            DataGridView3.Rows(0).Cells(I).Value = tempo & tempo2
        Next
    End Sub

    ''' <summary>
    ''' Fills the customer text boxes for the invoice identified by ComboBox7 (Numero) and ComboBox1
    ''' (Anno). It first gets the invoice ID from FattureR, then reads the ClienteFatturaR row whose
    ''' Fattura matches that ID.
    ''' </summary>
    Private Sub riempicampicliente()
' On success, execution falls through to the error label with Err.Number at 0 and leaves by Exit
' Sub; any runtime error jumps to the label instead.
On Error GoTo Error_riempicampicliente
        Dim sqlcliente As MySql.Data.MySqlClient.MySqlCommand
        Dim risultaricordosqlcliente As MySql.Data.MySqlClient.MySqlDataReader
        Dim cmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        Dim sql As String
        ' Numerazione = '' limits the lookup to the same set of invoices that filtroanno and
        ' riempiGRIGLIAfatture list.
        sql = "SELECT ID FROM FattureR WHERE (Numero=@numero AND Anno=@anno AND Numerazione ='')"
        Dim cmdId As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        cmdId.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmdId.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim risultaricordoId As MySql.Data.MySqlClient.MySqlDataReader = cmdId.ExecuteReader
        ' The result of Read is not checked, so when no invoice matches, reading column 0 raises
        ' an error and control goes to the handler.
        risultaricordoId.Read()
        Dim ok As Integer
        ok = risultaricordoId(0)
        risultaricordoId.Close()
        ' The ID is an Integer taken from the database, so it is joined straight into the SQL
        ' text.
        sql = "SELECT * FROM ClienteFatturaR WHERE Fattura=" & ok & ""
        sqlcliente = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        risultaricordosqlcliente = sqlcliente.ExecuteReader
        risultaricordosqlcliente.Read()
        ' Columns are copied by position: 4, 5, 6 and 7 to TextBox3, 4, 5 and 7, column 10 to
        ' TextBox18, then columns 8 and 9 to TextBox8 and TextBox9.
        TextBox3.Text = risultaricordosqlcliente(4).ToString
        TextBox4.Text = risultaricordosqlcliente(5).ToString
        TextBox5.Text = risultaricordosqlcliente(6).ToString
        TextBox7.Text = risultaricordosqlcliente(7).ToString
        TextBox18.Text = risultaricordosqlcliente(10).ToString
        TextBox8.Text = risultaricordosqlcliente(8).ToString
        TextBox9.Text = risultaricordosqlcliente(9).ToString
        risultaricordosqlcliente.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Error_riempicampicliente:
        ' Shows a message, then appends a line to Error.log in the application folder with
        ' day/month/year, hour:minute, the error number and its description. It then closes any
        ' reader still open and the connection, so the next call can open it again.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora" & ":" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If risultaricordoId IsNot Nothing Then risultaricordoId.Close()
            If risultaricordosqlcliente IsNot Nothing Then risultaricordosqlcliente.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enables Button3, refreshes customer data through riempidaticlienti, and enables Button6 only
    ''' when DataGridView1 has rows and ComboBox4 is not empty.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True

        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Reloads ComboBox10 with each distinct Anno of invoices that have an empty Numerazione,
    ''' newest first. It has no error handler, so a database error is raised to the caller.
    ''' </summary>
    Private Sub filtroanno()
        ComboBox10.Items.Clear()
        Dim sql As Object
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmdId As MySql.Data.MySqlClient.MySqlCommand
        ' Counting first tells the loop below exactly how many rows to read from the second query.
        sql = "SELECT count(*) FROM (SELECT distinct(Anno) FROM FattureR WHERE Numerazione='') as T1"
        cmdId = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        Dim risultaricordoId As MySql.Data.MySqlClient.MySqlDataReader = cmdId.ExecuteReader
        risultaricordoId.Read()
        Dim ok As Integer
        ok = risultaricordoId(0)
        risultaricordoId.Close()
        If ok <> 0 Then
            sql = "SELECT distinct(Anno) FROM FattureR WHERE Numerazione='' ORDER BY ANNO DESC"
            Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            Dim risultaricordo As MySql.Data.MySqlClient.MySqlDataReader = cmd2.ExecuteReader
            For i = 0 To ok - 1
                risultaricordo.Read()
                ComboBox10.Items.Add(risultaricordo(0).ToString)
            Next
            risultaricordo.Close()
            ' Selecting the first, most recent year raises ComboBox10_SelectedIndexChanged, which
            ' rebuilds the invoice grid. When there are no years, the combo stays empty and the
            ' grid is left unchanged.
            ComboBox10.SelectedIndex = 0
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView4 with the invoices of the selected year. It counts the rows, adds that
    ''' many empty grid rows, and then fills them one by one from an ordered query, adding each
    ''' invoice's customer name from ClienteFatturaR.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
On Error GoTo Error_riempiGRIGLIAfatture
        Dim ok As Integer
        Dim sql As Object
        Dim sqlnumeroapertefatture As MySql.Data.MySqlClient.MySqlCommand
        Dim risultaricordosqlnumeroapertefatture As MySql.Data.MySqlClient.MySqlDataReader
        Dim sqlapertefatture As MySql.Data.MySqlClient.MySqlCommand
        Dim risultaricordosqlapertefatture As MySql.Data.MySqlClient.MySqlDataReader
        Dim sqlrifcliente As MySql.Data.MySqlClient.MySqlCommand
        Dim risultaricordosqlrifcliente As MySql.Data.MySqlClient.MySqlDataReader
        DataGridView4.Rows.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim filtro As String
        ' The year goes straight into the SQL text. When nothing is selected, or the selected item
        ' is an empty string, the test below drops the year and lists every year.
        filtro = " WHERE ANNO=" & ComboBox10.SelectedItem & " AND Numerazione =''"
        If ComboBox10.SelectedItem = "" Then
            filtro = " WHERE Numerazione =''"
        End If
        sql = "SELECT Count(*) FROM FattureR" & filtro
        sqlnumeroapertefatture = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        risultaricordosqlnumeroapertefatture = sqlnumeroapertefatture.ExecuteReader
        risultaricordosqlnumeroapertefatture.Read()
        ok = risultaricordosqlnumeroapertefatture(0)
        risultaricordosqlnumeroapertefatture.Close()
        If ok <> 0 Then
            ' Rows.Add with a count adds that many blank rows at once; the loop then fills them by
            ' index in the same order as the query (year then number, both descending).
            DataGridView4.Rows.Add(ok)
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            sql = "SELECT * FROM FattureR " & filtro & "ORDER BY Anno DESC,Numero DESC"
            sqlapertefatture = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnectionbis)
            risultaricordosqlapertefatture = sqlapertefatture.ExecuteReader
            For I = 0 To ok - 1
                risultaricordosqlapertefatture.Read()
                ' Cell 0 gets column 4 and cell 4 gets column 1. DataGridView4_MouseClick copies
                ' these into ComboBox1 and ComboBox7, which riempicampicliente matches against
                ' Anno and Numero.
                DataGridView4.Rows.Item(I).Cells(0).Value = risultaricordosqlapertefatture(4).ToString
                DataGridView4.Rows.Item(I).Cells(1).Value = risultaricordosqlapertefatture(3).ToString
                DataGridView4.Rows.Item(I).Cells(2).Value = risultaricordosqlapertefatture(2).ToString
                DataGridView4.Rows.Item(I).Cells(3).Value = risultaricordosqlapertefatture(12).ToString
                DataGridView4.Rows.Item(I).Cells(4).Value = risultaricordosqlapertefatture(1).ToString
                ' Column 0 of the invoice is its ID, matched against Fattura; this inner query
                ' runs on objConnection while the outer reader stays open on objConnectionbis.
                sql = "SELECT * FROM ClienteFatturaR WHERE Fattura = " & risultaricordosqlapertefatture(0) & ""
                sqlrifcliente = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
                risultaricordosqlrifcliente = sqlrifcliente.ExecuteReader
                If risultaricordosqlrifcliente.Read() Then
                    ' When customer column 12 is "R", or columns 2 and 3 are both empty, the cell
                    ' shows column 1. Otherwise it shows columns 2 and 3 joined by a space. If no
                    ' customer row exists, cell 5 stays blank.
                    If risultaricordosqlrifcliente(12).ToString = "R" Or (risultaricordosqlrifcliente(2).ToString = "" And risultaricordosqlrifcliente(3).ToString = "") Then
                        DataGridView4.Rows.Item(I).Cells(5).Value = risultaricordosqlrifcliente(1).ToString
                    Else
                        DataGridView4.Rows.Item(I).Cells(5).Value = risultaricordosqlrifcliente(2).ToString & " " & risultaricordosqlrifcliente(3).ToString
                    End If
                End If
                ' Each inner reader must be closed before the next ExecuteReader on objConnection,
                ' or the next iteration fails.
                risultaricordosqlrifcliente.Close()
            Next
            risultaricordosqlapertefatture.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Error_riempiGRIGLIAfatture:
        ' Same logging as in riempicampicliente; it also closes all three readers and both
        ' connections, because the error may occur while the outer and inner readers are both
        ' open.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora" & ":" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If risultaricordosqlnumeroapertefatture IsNot Nothing Then risultaricordosqlnumeroapertefatture.Close()
            If risultaricordosqlrifcliente IsNot Nothing Then risultaricordosqlrifcliente.Close()
            If risultaricordosqlapertefatture IsNot Nothing Then risultaricordosqlapertefatture.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnectionbis IsNot Nothing AndAlso objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A left click on a non-empty grid copies the current row into the controls and loads that
    ''' invoice; other buttons do nothing.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
On Error GoTo Error_DataGridView4_MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows.Item(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows.Item(DataGridView4.CurrentRow.Index).Cells(1).Value
            TextBox24.Text = DataGridView4.Rows.Item(DataGridView4.CurrentRow.Index).Cells(3).Value
            ' Setting ComboBox7.Text also raises ComboBox7_TextChanged, which calls
            ' caricadatifattura when the text changes to a non-empty value, before the explicit
            ' call below.
            ComboBox7.Text = DataGridView4.Rows.Item(DataGridView4.CurrentRow.Index).Cells(4).Value
            caricadatifattura()
        End If

Error_DataGridView4_MouseClick:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora" & ":" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reloads the invoice on every change to a non-empty number, including each keystroke while
    ''' typing.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged

        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Every change of year rebuilds the grid, including the one caused by filtroanno setting
    ''' SelectedIndex to 0.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub
End Class
