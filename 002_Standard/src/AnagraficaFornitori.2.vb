' The form lists rows of the Fornitori table in an Access database whose path is the text of
' Principale.TextBox5, filtered by a LIKE search on the column chosen with the radio buttons. On
' load, AggiornaFornitori first reads one Fornitore value from each table of Upgrade.mdb in the
' startup folder and inserts a Fornitori row for each value not yet present in NomeMerce.
' riempilista then fills the grid. Deleting removes a row by the ID kept in hidden column 0, logs
' the deletion to Operazioni and refills the grid, while the other buttons open InsFornitore or
' ModFornitore as MDI children of Principale.
Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Data.OleDb

Public Class AnagraficaFornitori
    ''' <summary>
    ''' The form-wide connection used by riempilista and eliminaselezionato; each opens it only when
    ''' it is closed and closes it when done. The field initializer runs when the form instance is
    ''' built, so a later change to Principale.TextBox5 does not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub AnagraficaClienti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 receives the ID; it is hidden from view but eliminaselezionato still reads it
        ' for the DELETE.
        DataGridView1.Columns(0).Visible = False
        ' The import runs before the first listing, so any rows it inserts already appear in the
        ' grid.
        AggiornaFornitori()
        TextBox1.Focus()
        riempilista()
    End Sub
    Private Sub AggiornaFornitori()
        Dim strRase As String = ""
        Dim cnt As Integer = 0
        Dim strlista As String = ""
        Dim strrase1 As String = ""
        Dim objConnectionW As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        Dim objConnectionDB2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb;Persist Security Info=False")
        Dim Tabelle As List(Of System.Data.DataTable) = New List(Of System.Data.DataTable)
        Dim conn1 As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb")
        conn1.Open()
        ' With all four restrictions Nothing, every schema row is returned, views and system
        ' tables included; column 3 is TABLE_TYPE and column 2 is TABLE_NAME, which the loop below
        ' filters on.
        Dim schemaTable As System.Data.DataTable = conn1.GetOleDbSchemaTable( _
            System.Data.OleDb.OleDbSchemaGuid.Tables, _
            New Object() {Nothing, Nothing, Nothing, Nothing})
        If objConnectionDB2.State = ConnectionState.Closed Then
            objConnectionDB2.Open()
        End If
        If objConnectionW.State = ConnectionState.Closed Then
            objConnectionW.Open()
        End If
        Dim indiceTabella As Short
        For indiceTabella = 0 To schemaTable.Rows.Count - 1 ' Scorre ogni tabella individuata
            If schemaTable.Rows(indiceTabella)(3) = "TABLE" Then ' Vede se e' del tipo TABLE
                Dim Valore As String = schemaTable.Rows(indiceTabella)(2) ' Legge il titolo
                If Valore <> "Listini" And Not Valore.Contains("Copy") Then ' Se il titolo contiene Copy (copia) la esclude
                    ' The table name is concatenated into the SQL, and only the first row returned
                    ' is used as that table's value.
                    strlista = "SELECT Fornitore FROM " & Valore
                    Dim Reader1 As OleDbDataReader = Nothing
                    Try
                        Dim objCommandV As New OleDbCommand(strlista, objConnectionDB2)
                        Reader1 = objCommandV.ExecuteReader
                        ' On an empty table Read returns False and Reader1(0) throws, as does a
                        ' table without a Fornitore column; the Catch below then skips that table
                        ' with no message.
                        Reader1.Read()
                        strrase1 = Reader1(0)
                        Reader1.Close()

                        ' The existence check looks at NomeMerce, even though the INSERT writes
                        ' the same value into RagioneSociale as well.
                        strlista = "SELECT count(*) FROM Fornitori Where NomeMerce=?"
                        Dim objCommand3 As New OleDbCommand(strlista, objConnectionW)
                        objCommand3.Parameters.AddWithValue("?", strrase1)
                        Dim Reader3 As OleDbDataReader = objCommand3.ExecuteReader
                        Reader3.Read()
                        Dim rec3 As Integer = Reader3(0)
                        Reader3.Close()
                        ' Because each insert is counted before the next table is checked, a value
                        ' shared by two tables is added once. Example: tables A and B both start
                        ' with "X"; A's pass inserts it, and B's pass then finds a count of 1.
                        If rec3 = 0 Then
                            strlista = "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,CodiceFiscale,DataNascita,"
                            strlista += "Sesso,ResCitta,ResVia,ResN,ResCap,"
                            strlista += "ResStato,DomCitta,DomVia,DomN,DomCap,"
                            strlista += "DomStato,Piva,Mail1,Mail2,Tel1,"
                            strlista += "Tel2,Fax1,Fax2,Cell1,Cell2,"
                            strlista += "Nota1,Nota2,Nota3,Nota4,Data,"
                            strlista += "ResProvincia,DomProvincia,NomeMerce) "
                            ' The column list has 33 names, and the VALUES must follow the same
                            ' order: RagioneSociale and NomeMerce get the name, and DataNascita
                            ' and Data get today. Dates go between # delimiters in MM/dd/yyyy
                            ' invariant format, which Jet reads as month/day whatever the machine
                            ' locale. Doubling single quotes keeps a name such as O'Neil inside
                            ' its literal.
                            strlista += "VALUES ('" & strrase1.Replace("'", "''") & "','','','',#" & Date.Now.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                            strlista += "'','','','','',"
                            strlista += "'','','','','',"
                            strlista += "'','','','','',"
                            strlista += "'','','','','',"
                            strlista += "'','','','',#" & Date.Now.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                            strlista += "'','','" & strrase1.Replace("'", "''") & "')"
                            Dim objCommand As New OleDbCommand(strlista, objConnectionW)
                            Dim objAdapt2 As OleDbDataAdapter = objCommand.ExecuteScalar
                            cnt += 1
                            ' Builds the numbered list shown afterwards, e.g. "1) X" then "2) Y",
                            ' each on its own line.
                            strRase = strRase & cnt & ") " & strrase1 & vbCrLf
                        End If
                    Catch ex As Exception
                        ' Any failure for one table resets the value and closes the reader, so the
                        ' next table's query on objConnectionDB2 starts with no reader left open.
                        strrase1 = ""
                        If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then
                            Reader1.Close()
                        End If
                    End Try
                End If
            End If
        Next
        conn1.Close()
        If objConnectionW.State = ConnectionState.Open Then
            objConnectionW.Close()
        End If
        If objConnectionDB2.State = ConnectionState.Open Then
            objConnectionDB2.Close()
        End If
        ' The message appears only when at least one row was inserted.
        If cnt > 0 Then
            MsgBox("Nuovi Fornitori Aggiunti : " & vbCrLf & strRase, MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' "*Mostra Tutti*" is a placeholder for an empty search box; riempilista treats it as an
        ' empty search string.
        If TextBox1.Text = "*Mostra Tutti*" Then
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        InsNuovo()
    End Sub
    Private Sub InsNuovo()
        ' Opens the default InsFornitore instance inside Principale and closes this list.
        InsFornitore.MdiParent = Principale
        InsFornitore.Show()
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' riempilista adds rows rather than replacing them, so the grid must be cleared first.
        clearlista()
        riempilista()
    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub
    Private Sub riempilista()
        Dim strlista As String
        Dim RecC As Integer
        Dim strTrova As String
        Dim strCriterio As String
        On Error GoTo Errore

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The last checked radio button wins. If none is checked, strCriterio stays empty, the SQL
        ' is not valid, and control goes to Errore.
        strCriterio = ""
        If RadioButton1.Checked Then
            strCriterio = "RagioneSociale"
        End If
        If RadioButton2.Checked Then
            strCriterio = "Cognome"
        End If
        If RadioButton3.Checked Then
            strCriterio = "Nome"
        End If
        If RadioButton4.Checked Then
            strCriterio = "CodiceFiscale"
        End If
        If TextBox1.Text = "*Mostra Tutti*" Then
            strTrova = ""
        Else
            strTrova = TextBox1.Text
        End If
        ' Doubling quotes keeps the text inside the literal. The % on both sides makes it a
        ' "contains" match: "Ros" finds "Rossi", and an empty search gives '%%', which matches
        ' every non-null value.
        strTrova = strTrova.Replace("'", "''")
        strlista = "SELECT Count(*) FROM Fornitori WHERE " & strCriterio & " LIKE '%" & strTrova & "%'"
        Dim objCommand As New OleDbCommand(strlista, objConnection)

        Dim Reader As OleDbDataReader = objCommand.ExecuteReader
        Reader.Read()
        RecC = Reader(0)
        Reader.Close()
        ' The count determines how many blank grid rows are added up front. A count of 0 adds none
        ' and disables the edit, delete and open buttons.
        If RecC > 1 Then
            DataGridView1.Rows.Add(RecC)
            Label3.Text = RecC & " elementi trovati"
        ElseIf RecC = 1 Then
            DataGridView1.Rows.Add(RecC)
            Label3.Text = RecC & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        If RecC > 0 Then
            ' The same WHERE as the count query makes the reader return RecC rows, so the loop
            ' reads exactly that many. Rows are sorted by the search column.
            strlista = "SELECT * FROM Fornitori WHERE " & strCriterio & " LIKE '%" & strTrova & "%' ORDER BY " & strCriterio & ""
            Dim objCommand2 As New OleDbCommand(strlista, objConnection)

            Dim Reader2 As OleDbDataReader = objCommand2.ExecuteReader
            Dim i As Integer
            For i = 0 To RecC - 1
                Reader2.Read()
                ' Grid cells are filled by column position in Fornitori (0 to 4, then 21, 24, 17,
                ' 12, 13 and 18), so reordering the table's columns would shift what each grid
                ' column shows.
                DataGridView1.Rows(i).Cells(0).Value = Reader2(0)
                DataGridView1.Rows(i).Cells(1).Value = Reader2(1).ToString
                DataGridView1.Rows(i).Cells(2).Value = Reader2(2).ToString
                DataGridView1.Rows(i).Cells(3).Value = Reader2(3).ToString
                DataGridView1.Rows(i).Cells(4).Value = Reader2(4).ToString
                DataGridView1.Rows(i).Cells(5).Value = Reader2(21).ToString
                DataGridView1.Rows(i).Cells(6).Value = Reader2(24).ToString
                DataGridView1.Rows(i).Cells(7).Value = Reader2(17).ToString
                DataGridView1.Rows(i).Cells(8).Value = Reader2(12).ToString
                DataGridView1.Rows(i).Cells(9).Value = Reader2(13).ToString
                DataGridView1.Rows(i).Cells(10).Value = Reader2(18).ToString
            Next
            Reader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Shows a message and appends one line to Error.log in the startup folder with day/month/year,
' hour:minute, Err.Number, Err.Erl, the form name and Err.Description.
Errore:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' With an empty grid nothing happens; otherwise ModFornitore opens and this list closes.
        If DataGridView1.RowCount = 0 Then

            Exit Sub
        End If
        ModFornitore.MdiParent = Principale
        ModFornitore.Show()
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        If DataGridView1.CurrentRow.Index <= -1 Then
            ModFornitore.MdiParent = Principale
            ModFornitore.Show()
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        eliminaselezionato()
    End Sub
    Private Sub eliminaselezionato()
        Dim strlista As String
        On Error GoTo Errore
        ' The confirmation shows cells 1 to 3 of the current row; answering No leaves everything
        ' unchanged.
        If MsgBox("Eliminare " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = vbYes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The ID from hidden column 0 is concatenated as a bare number.
            strlista = "DELETE FROM Fornitori WHERE ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ""
            Dim objCommand As New OleDbCommand(strlista, objConnection)
            Dim objAdapt As OleDbDataAdapter = objCommand.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Operatore As String = Principale.TextBox6.Text
            Operatore = Operatore.Replace("'", "''")
            ' The log row stores Now.Date as text in the current locale and the time as
            ' hour:minute without padding (9:05 becomes "9:5"). The description is taken from grid
            ' cells that still hold the deleted row, because the refresh comes after. The user
            ' name comes from Principale.TextBox6.
            strlista = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Eliminato il fornitore " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " (" & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString.Replace("'", "''") & ") ','" & Operatore & "');"
            Dim objCommand1 As New OleDbCommand(strlista, objConnection)
            Dim objAdapt1 As OleDbDataAdapter = objCommand1.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Refilling removes the deleted row from view; riempilista reopens the connection
            ' itself.
            clearlista()
            riempilista()
        End If
        Exit Sub
Errore:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modificacliente()
    End Sub
    Private Sub modificacliente()
        ' Unlike Button5, this keeps the list form open behind ModFornitore.
        ModFornitore.MdiParent = Principale
        ModFornitore.Show()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' A grid row index always runs from 0 to RowCount - 1, so the second test is always true.
        ' The buttons therefore depend only on whether a current row exists.
        If DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            Button2.Enabled = True
            Button3.Enabled = True
            Button5.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' For any current row the index is below RowCount, so this exit is never taken and
        ' ModFornitore opens.
        If DataGridView1.CurrentRow.Index = DataGridView1.RowCount Then
            Exit Sub
        End If
        ModFornitore.MdiParent = Principale
        ModFornitore.Show()
    End Sub
End Class
