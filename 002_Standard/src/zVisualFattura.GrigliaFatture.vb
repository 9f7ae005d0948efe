' Loads invoice data from MySQL into the zVisualFattura form. filtroanno fills ComboBox10 with the
' distinct years for the numbering in ComboBox11. Choosing a year reloads DataGridView4 with the
' matching invoices and a customer name from ClienteFattura. Clicking a grid row copies its year,
' ComboBox9 value and number into the combo boxes, which leads to caricadatifattura.
' riempicampicliente fills the customer text boxes from the same three keys, and
' sistemadecimaliLOAD pads comma-decimal amounts in the other grids. Each query opens the shared
' objConnection if it is closed and closes it when done, while objConnectionbis keeps the invoice
' reader open during the customer lookups for each row.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Second connection with the same settings as the main one. The Principale text boxes are read
    ''' once, when this form instance is built, so later edits there don't reach it.
    ''' riempiGRIGLIAfatture keeps its Fatture reader open on this connection while it runs
    ''' ClienteFattura queries on objConnection, because a MySqlConnection allows only one open data
    ''' reader at a time.
    ''' </summary>
    Dim objConnectionbis As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals in DataGridView1 row riga (cells 4, 5, 7, 8),
    ''' DataGridView2 rows 0-3 (columns 0, 2, 3) and DataGridView3 row 0 (cells 0, 1). Every cell
    ''' gets the same test. With exactly one comma, "12,5" gains "0", "12," gains "00", and "12,34"
    ''' or "12,345" stay as they are. With no comma or more than one, ",00" is appended, so "12"
    ''' becomes "12,00". Padded values end in two decimals, so a second call leaves them unchanged.
    ''' Those rows must exist; there is no error handler, so an index error goes to the caller.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim ad As String = ""
        Dim i As Integer
        'se non ci sono , metto 0,00 e non succede nulla altrimenti , se è del tipo e.g. , 2 metto 0 e se è ,22 non metto niente
        ad = CStr(DataGridView1.Rows(riga).Cells(4).Value)
        ' UBound of the Split array equals the number of commas, so 1 means exactly one comma.
        If UBound(Split(ad, ",")) = 1 Then
            ' LastIndexOf compared to Length - 2 means one digit follows the comma; Length - 1
            ' means none does.
            If ad.LastIndexOf(",") = (ad.Length - 2) Then
                ad = "0"
            Else
                If ad.LastIndexOf(",") = (ad.Length - 1) Then
                    ad = "00"
                Else
                    ad = ""
                End If
            End If
        Else
            ad = ",00"
        End If
        ' The suffix is appended to the cell's current text, never replacing it.
        DataGridView1.Rows(riga).Cells(4).Value = CStr(DataGridView1.Rows(riga).Cells(4).Value) & ad


        ad = CStr(DataGridView1.Rows(riga).Cells(5).Value)
        If UBound(Split(ad, ",")) = 1 Then
            If ad.LastIndexOf(",") = (ad.Length - 2) Then
                ad = "0"
            Else
                If ad.LastIndexOf(",") = (ad.Length - 1) Then
                    ad = "00"
                Else
                    ad = ""
                End If
            End If
        Else
            ad = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = CStr(DataGridView1.Rows(riga).Cells(5).Value) & ad

        ad = CStr(DataGridView1.Rows(riga).Cells(7).Value)
        If UBound(Split(ad, ",")) = 1 Then
            If ad.LastIndexOf(",") = (ad.Length - 2) Then
                ad = "0"
            Else
                If ad.LastIndexOf(",") = (ad.Length - 1) Then
                    ad = "00"
                Else
                    ad = ""
                End If
            End If
        Else
            ad = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = CStr(DataGridView1.Rows(riga).Cells(7).Value) & ad

        ad = CStr(DataGridView1.Rows(riga).Cells(8).Value)
        If UBound(Split(ad, ",")) = 1 Then
            If ad.LastIndexOf(",") = (ad.Length - 2) Then
                ad = "0"
            Else
                If ad.LastIndexOf(",") = (ad.Length - 1) Then
                    ad = "00"
                Else
                    ad = ""
                End If
            End If
        Else
            ad = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = CStr(DataGridView1.Rows(riga).Cells(8).Value) & ad

        ad = ""
        ' Column 1 of DataGridView2 is skipped and never padded.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    ad = CStr(DataGridView2.Rows(i).Cells(j).Value)
                    If UBound(Split(ad, ",")) = 1 Then
                        If ad.LastIndexOf(",") = (ad.Length - 2) Then
                            ad = "0"
                        Else
                            If ad.LastIndexOf(",") = (ad.Length - 1) Then
                                ad = "00"
                            Else
                                ad = ""
                            End If
                        End If
                    Else
                        ad = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = CStr(DataGridView2.Rows(i).Cells(j).Value) & ad
                End If
            Next
        Next

        ad = ""
        For i = 0 To 1
            ad = CStr(DataGridView3.Rows(0).Cells(i).Value)
            If UBound(Split(ad, ",")) = 1 Then
                If ad.LastIndexOf(",") = (ad.Length - 2) Then
                    ad = "0"
                Else
                    If ad.LastIndexOf(",") = (ad.Length - 1) Then
                        ad = "00"
                    Else
                        ad = ""
                    End If
                End If
            Else
                ad = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = CStr(DataGridView3.Rows(0).Cells(i).Value) & ad
        Next

    End Sub
    ''' <summary>
    ''' Fills the customer text boxes for the invoice picked by number (ComboBox7), year (ComboBox1)
    ''' and numbering (ComboBox11). It first resolves the Fatture ID, then reads that invoice's
    ''' ClienteFattura row.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo ErrorHandler
        Dim reader2 As MySqlDataReader
        Dim comm2 As MySqlCommand
        Dim ID As Integer
        Dim MySQL As String
        Dim reader3 As MySqlDataReader
        Dim comm3 As MySqlCommand
        Dim comm As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comm.Connection = objConnection
        ' If no invoice matches, Read returns False and Item throws, so control jumps to
        ' ErrorHandler and the text boxes keep their old values.
        MySQL = "SELECT ID FROM Fatture WHERE (Numero=@numero AND Anno=@anno AND Numerazione =@numerazione)"
        comm3 = New MySqlCommand(MySQL, objConnection)
        comm3.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comm3.Parameters.AddWithValue("@anno", ComboBox1.Text)
        comm3.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
        reader3 = comm3.ExecuteReader
        reader3.Read()
        ID = reader3.Item(0)
        reader3.Close()
        ' Only the first ClienteFattura row is used. Columns 4 to 10 go to the text boxes, and
        ' column 10 goes into TextBox18, out of sequence.
        MySQL = "SELECT * FROM ClienteFattura WHERE Fattura=@fattura"
        comm2 = New MySqlCommand(MySQL, objConnection)
        comm2.Parameters.AddWithValue("@fattura", ID)
        reader2 = comm2.ExecuteReader
        reader2.Read()
        TextBox3.Text = reader2.Item(4).ToString
        TextBox4.Text = reader2.Item(5).ToString
        TextBox5.Text = reader2.Item(6).ToString
        TextBox7.Text = reader2.Item(7).ToString
        TextBox18.Text = reader2.Item(10).ToString
        TextBox8.Text = reader2.Item(8).ToString
        TextBox9.Text = reader2.Item(9).ToString
        reader2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ErrorHandler:
        If reader3 IsNot Nothing AndAlso Not reader3.IsClosed Then reader3.Close()
        If reader2 IsNot Nothing AndAlso Not reader2.IsClosed Then reader2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFilePath As String = Application.StartupPath & "\" & "Error.log"
            Dim datestring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbNewLine}
            System.IO.File.AppendAllText(strFilePath, String.Concat(datestring))
        Else

        End If

    End Sub
    ''' <summary>
    ''' Picking a customer enables Button3 and loads that customer's data through riempidaticlienti.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 needs both rows in DataGridView1 and a non-empty ComboBox4; the
        ' non-short-circuit And evaluates both sides.
        If (DataGridView1.RowCount > 0 And ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Rebuilds the year list in ComboBox10 for the numbering in ComboBox11, newest first. There is
    ''' no error handler here, so a database exception goes to the caller with the connection
    ''' possibly still open.
    ''' </summary>
    Private Sub filtroanno()
        ComboBox10.Items.Clear()
        Dim comm2 As MySqlCommand
        Dim reader2 As MySqlDataReader
        Dim MySQL As String
        Dim Numerofatture As Integer
        Dim comm As MySqlCommand
        Dim count As Integer
        Dim reader As MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Counts the distinct years first, so the loop below reads exactly that many rows.
        MySQL = "SELECT count(*) FROM (SELECT distinct(Anno) FROM Fatture WHERE Numerazione =@numerazione) as T1"
        comm2 = New MySqlCommand(MySQL, objConnection)
        comm2.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
        reader2 = comm2.ExecuteReader
        reader2.Read()
        Numerofatture = reader2.Item(0)
        reader2.Close()
        If Numerofatture <> 0 Then
            MySQL = "SELECT distinct(Anno) FROM Fatture WHERE Numerazione =@numerazione ORDER BY ANNO DESC"
            comm = New MySqlCommand(MySQL, objConnection)
            comm.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
            reader = comm.ExecuteReader
            For count = 0 To Numerofatture - 1
                reader.Read()
                ComboBox10.Items.Add(reader.Item(0).ToString)
            Next
            reader.Close()
            ' Selecting index 0, the newest year, raises ComboBox10_SelectedIndexChanged, which
            ' reloads DataGridView4. The reader is already closed here, so that reload can use
            ' objConnection, and it closes the connection before the check below. With no years
            ' the combo stays empty and the grid is not refreshed.
            ComboBox10.SelectedIndex = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView4 in three steps. It counts the matching Fatture rows and adds that
    ''' many grid rows. It then streams the invoices on objConnectionbis. For each invoice it looks
    ''' up or creates a ClienteFattura row on objConnection to fill the customer cell.
    ''' </summary>
    Sub riempiGRIGLIAfatture()
        On Error GoTo ErrorHandler
        Dim comm3 As MySqlCommand
        Dim reader3 As MySqlDataReader
        Dim where As String
        Dim i As Integer
        Dim Query As String
        Dim morefatture As Integer
        Dim comm As MySqlCommand
        Dim comm2 As MySqlCommand
        Dim count As Integer
        Dim reader As MySqlDataReader
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        where = " WHERE ANNO=@anno AND Numerazione =@numerazione"
        ' In VB a SelectedItem of Nothing compares equal to "", so with no year selected only the
        ' numbering filters. @anno is still added below but does not appear in that query text.
        If ComboBox10.SelectedItem = "" Then
            where = " WHERE Numerazione =@numerazione"
        End If
        Query = "SELECT Count(*) FROM Fatture" & where

        comm2 = New MySqlCommand(Query, objConnection)
        comm2.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
        comm2.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
        reader = comm2.ExecuteReader
        reader.Read()
        morefatture = reader.Item(0)
        reader.Close()

        If morefatture <> 0 Then
            ' Rows.Add with an integer creates that many empty rows, which the loop then fills by
            ' index.
            DataGridView4.Rows.Add(morefatture)

            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            ' Ordering by year, then number, both descending, puts the newest invoice in row 0.
            Query = "SELECT * FROM Fatture " & where & " ORDER BY Anno DESC,Numero DESC"
            comm3 = New MySqlCommand(Query, objConnectionbis)
            comm3.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
            comm3.Parameters.AddWithValue("@numerazione", ComboBox11.Text)
            reader3 = comm3.ExecuteReader
            ' Reads exactly morefatture rows. If fewer come back because the table changed after
            ' the count, Item throws and the handler runs with the grid partly filled.
            For i = 0 To morefatture - 1
                reader3.Read()
                ' Cells 0-3 take reader columns 4, 3, 2 and 1, in reverse.
                ' DataGridView4_MouseClick later copies cell 0 into ComboBox1, which
                ' riempicampicliente uses as the year, and cell 3 into ComboBox7 as the number.
                DataGridView4.Rows(i).Cells(0).Value = reader3.Item(4).ToString
                DataGridView4.Rows(i).Cells(1).Value = reader3.Item(3).ToString
                DataGridView4.Rows(i).Cells(2).Value = reader3.Item(2).ToString
                DataGridView4.Rows(i).Cells(3).Value = reader3.Item(1).ToString

                Query = "SELECT count(*) FROM ClienteFattura WHERE Fattura = @fattura"
                comm = New MySqlCommand(Query, objConnection)
                comm.Parameters.AddWithValue("@fattura", reader3.Item(0))
                reader = comm.ExecuteReader
                reader.Read()
                count = reader.Item(0)
                reader.Close()
                If count > 0 Then
                    Query = "SELECT * FROM ClienteFattura WHERE Fattura = @fattura"
                    comm = New MySqlCommand(Query, objConnection)
                    comm.Parameters.AddWithValue("@fattura", reader3.Item(0))
                    reader = comm.ExecuteReader
                    reader.Read()
                    ' When column 12 is "R", or columns 2 and 3 are both empty, column 1 alone is
                    ' shown. Otherwise columns 2 and 3 are joined with a space.
                    If reader.Item(12).ToString = "R" Or (reader.Item(2).ToString = "" And reader.Item(3).ToString = "") Then
                        DataGridView4.Rows(i).Cells(5).Value = reader.Item(1).ToString
                    Else
                        DataGridView4.Rows(i).Cells(5).Value = reader.Item(2).ToString & " " & reader.Item(3).ToString
                    End If
                    reader.Close()
                Else
                    DataGridView4.Rows(i).Cells(5).Value = "Nessun Dato"
                    ' An invoice without a customer row gets a placeholder row with 'Nessun Dato'
                    ' and 'R'. The next load then counts it and takes the lookup branch above
                    ' instead of inserting again.
                    Query = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@fattura,'Nessun Dato','','','','','','','','','','','R')"
                    comm = New MySqlCommand(Query, objConnection)
                    comm.Parameters.AddWithValue("@fattura", reader3.Item(0))
                    Dim reader2 As MySqlDataAdapter = comm.ExecuteScalar
                End If

            Next
            reader3.Close()
            ' Both connections are closed only after reader3 is closed, because a connection with
            ' an open reader can't run other commands.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        ' Also covers the path with no matching invoices, where the block above is skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ErrorHandler:
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If reader3 IsNot Nothing AndAlso Not reader3.IsClosed Then reader3.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        If Err.Number Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFilePath As String = Application.StartupPath & "\" & "Error.log"
            Dim datestring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbNewLine}
            System.IO.File.AppendAllText(strFilePath, String.Concat(datestring))
        Else

        End If
    End Sub

    ''' <summary>
    ''' A left click on a non-empty grid loads the clicked invoice. A missing CurrentRow makes the
    ''' index access throw and lands in the handler.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo ErrorHandler
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ' The number is set last, so ComboBox7_TextChanged, which fires when the text actually
            ' changes, already sees the new year and ComboBox9 value. The explicit call below also
            ' covers clicking a row whose number equals the current text, which raises no
            ' TextChanged.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            caricadatifattura()
        End If
        Exit Sub
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFilePath As String = Application.StartupPath & "\" & "Error.log"
            Dim datestring() As String = {Date.Now.Day.ToString, "/", Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:", Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbNewLine}
            System.IO.File.AppendAllText(strFilePath, String.Concat(datestring))
        Else

        End If
    End Sub

    ''' <summary>
    ''' Runs on every text change, including each typed character, and loads the invoice whenever
    ''' the text is not empty.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.TextChanged
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub


    ''' <summary>
    ''' Raised by the user or by filtroanno setting SelectedIndex to 0; it reloads the invoice grid
    ''' for the chosen year.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub

End Class
