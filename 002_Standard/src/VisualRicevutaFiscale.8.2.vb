' Lists fiscal receipts from the database in DataGridView4 and lets a row click load the chosen
' receipt into the form. riempiGRIGLIAfatture first counts the rows in RicevuteFiscali, optionally
' only those whose ANNO matches the year chosen in ComboBox10. It then creates that many empty
' grid rows and fills them from a second query, newest first. For each receipt it also reads
' ClienteRicevutaFiscale to show a customer name. The shared objConnection is opened only when
' closed and is closed again before the method returns. Choosing a year refills the grid, and
' clicking a row copies three of its cells into ComboBox1, ComboBox9 and ComboBox7 before calling
' caricadatifattura.
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub riempiGRIGLIAfatture()
        Try
            DataGridView4.Rows.Clear()

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' The year filter is kept as a string so that both the count and the data query below
            ' get the same WHERE clause and parameter.
            Dim Ancora As String = " WHERE ANNO=? "
            ' An empty selection drops the filter, so every year is counted and listed.
            If ComboBox10.SelectedItem = "" Then Ancora = ""
            Dim MyCommand As System.Data.OleDb.OleDbCommand
            Dim MyDatareader As OleDb.OleDbDataReader
            ' The count is taken first because the grid rows are created up front and then filled
            ' by index.
            Dim campoQuery = "SELECT Count(*) FROM RicevuteFiscali" & Ancora
            MyCommand = New System.Data.OleDb.OleDbCommand(campoQuery, objConnection)
            ' OleDb binds parameters by position, so the "?" name only has to line up with the
            ' single placeholder.
            If Ancora <> "" Then MyCommand.Parameters.AddWithValue("?", ComboBox10.SelectedItem)
            MyDatareader = MyCommand.ExecuteReader()
            MyDatareader.Read()
            Dim NumTotRic As Integer = MyDatareader.Item(0)
            MyDatareader.Close()
            If NumTotRic <> 0 Then
                ' Adding NumTotRic rows at once gives, for a count of 5, rows 0 to 4, which the
                ' loop below fills by index i.
                DataGridView4.Rows.Add(NumTotRic)  'Aggiorno la datagrid e creo le N righe pre caricare i dati

                'Carica dati sulla griglia
                campoQuery = "SELECT * FROM RicevuteFiscali " & Ancora & "ORDER BY Anno DESC,Numero DESC"
                ' Anno DESC then Numero DESC puts the latest year first and, within a year, the
                ' highest number first.
                MyCommand = New System.Data.OleDb.OleDbCommand(campoQuery, objConnection)
                If Ancora <> "" Then MyCommand.Parameters.AddWithValue("?", ComboBox10.SelectedItem)
                MyDatareader = MyCommand.ExecuteReader()

                ' One Read per pre-created row; the loop assumes this query returns as many rows
                ' as the count above.
                For i = 0 To NumTotRic - 1
                    MyDatareader.Read()
                    ' Grid cells 0 to 3 take receipt columns 4, 3, 2 and 1, in reverse order;
                    ' column 0 is used only as the key for the customer lookup.
                    DataGridView4.Rows(i).Cells(0).Value = MyDatareader.Item(4).ToString
                    DataGridView4.Rows(i).Cells(1).Value = MyDatareader.Item(3).ToString
                    DataGridView4.Rows(i).Cells(2).Value = MyDatareader.Item(2).ToString
                    DataGridView4.Rows(i).Cells(3).Value = MyDatareader.Item(1).ToString

                    'Qui carico i dati anagrafici del cliente
                    campoQuery = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura = ?"
                    Dim MyCommand2 As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(campoQuery, objConnection)
                    ' Receipt column 0 is matched against the Fattura field of the customer table.
                    MyCommand2.Parameters.AddWithValue("?", MyDatareader.Item(0))
                    Dim MyDatareader2 As OleDb.OleDbDataReader = MyCommand2.ExecuteReader()
                    ' When no customer row exists, cell 4 of that grid row stays empty.
                    If MyDatareader2.Read() Then
                    ' Column 1 is shown when column 12 is "R" or when columns 2 and 3 are both
                    ' empty; otherwise columns 2 and 3 are joined with one space, so "A" and "B"
                    ' give "A B".
                    If MyDatareader2.Item(12).ToString = "R" Or (MyDatareader2.Item(2).ToString = "" And MyDatareader2.Item(3).ToString = "") Then 'Se azienda
                        DataGridView4.Rows(i).Cells(4).Value = MyDatareader2.Item(1).ToString
                    Else
                        DataGridView4.Rows(i).Cells(4).Value = MyDatareader2.Item(2).ToString & " " & MyDatareader2.Item(3).ToString
                    End If
                    End If
                    ' The inner reader is closed on every pass, while the outer reader stays open
                    ' on the same connection.
                    MyDatareader2.Close()
                Next
                MyDatareader.Close()
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Inside Catch, Err is filled from the exception, so the user gets a message and a
            ' line with the day/month/year hour:minute is appended to Error.log in the startup
            ' folder.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        Try
            ' Only a left click on a grid that has rows acts, and the current row is read rather
            ' than the row under the mouse point.
            If (e.Button = MouseButtons.Left And DataGridView4.Rows.Count > 0) = True Then 'se premuto il tasto sinistro e la griglia ha righe
                ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
                ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
                ' Setting ComboBox7.Text raises ComboBox7_TextChanged when the text differs, and
                ' that handler also calls caricadatifattura.
                ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
                caricadatifattura()
            End If
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Every change of the year selection rebuilds the grid with the new filter.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub
End Class
