' Lists suppliers from the MySQL table Fornitori in a grid and lets the user filter them, open
' insert, detail or edit forms, or delete the selected supplier. Filtering uses a LIKE match on
' one column, chosen by the radio buttons, against the search box text. All database work goes
' through the single objConnection field, which each routine opens and closes itself. riempilista
' must run only on an empty grid, so callers run clearlista first. Errors show a message box and
' append a line to Error.log in the application's startup folder.
Imports System.Data
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.IO


Public Class zAnagraficaFornitori

    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Field initializers run when the form is created, so this connection string uses the values
    ''' in Principale's text boxes at that moment; editing those boxes later does not affect an open
    ''' instance.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub zAnagraficaFornitori_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 holds the record ID taken from Records(0). It is hidden but still read by
        ' eliminaselezionato as the @ID of the delete.
        DataGridView1.Columns(0).Visible = False
        TextBox1.Focus()
        riempilista()
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' "*Mostra Tutti*" is a placeholder, not a search term; riempilista maps it to an empty
        ' filter that matches every row.
        If TextBox1.Text = "*Mostra Tutti*" Then TextBox1.Text = ""
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Text = "" Then TextBox1.Text = "*Mostra Tutti*"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        InsNuovo()
    End Sub

    ''' <summary>
    ''' This list form closes after opening the insert form, so its grid is rebuilt from scratch the
    ''' next time it is opened.
    ''' </summary>
    Private Sub InsNuovo()
        zInsFornitore.MdiParent = Principale
        zInsFornitore.Show()
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The grid must be cleared first because riempilista adds new rows and then writes into
        ' them by index from 0; without clearing, old rows would remain below the new ones.
        Call clearlista()
        riempilista()
    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub
    Private Sub riempilista()
        ' On any error, execution jumps straight to Errore and skips the remaining steps; the
        ' connection is closed there.
        On Error GoTo Errore:
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim query As String
        Dim Comand As MySqlCommand
        Dim Records As MySqlDataReader
        Dim Conto As Integer
        Dim Riga As Integer
        Dim Riempi As String = ""
        Dim Testo As String

        ' The column name is concatenated into the SQL rather than passed as a parameter, so it
        ' must come only from these fixed literals. If several radio buttons were checked, the
        ' last one tested would win.
        If RadioButton1.Checked = True Then
            Riempi = "RagioneSociale"
        End If
        If RadioButton2.Checked = True Then
            Riempi = "Cognome"
        End If
        If RadioButton3.Checked = True Then
            Riempi = "Nome"
        End If
        If RadioButton4.Checked = True Then
            Riempi = "CodiceFiscale"
        End If

        If TextBox1.Text = "*Mostra Tutti*" Then
            Testo = ""
        Else
            Testo = TextBox1.Text()
        End If

        ' The count runs first so the grid can be sized up front. For example, the text "ros"
        ' becomes the parameter "%ros%"; a count of 3 adds 3 rows and sets Label3 to " 3 elementi
        ' trovati", with the leading space coming from Str.
        query = "SELECT Count(*) FROM Fornitori WHERE " & Riempi & " LIKE @Testo"

        Comand = New MySqlCommand(query, objConnection)
        Comand.Parameters.AddWithValue("@Testo", "%" & Testo & "%")
        Records = Comand.ExecuteReader

        Records.Read()
        Conto = CInt(Records(0))
        Records.Close()

        If Conto > 1 Then
            DataGridView1.Rows.Add(Conto)
            Label3.Text = Str(Conto) _
                 & " " & "elementi trovati"
        ElseIf Conto = 1 Then
            DataGridView1.Rows.Add(Conto)
            Label3.Text = Str(Conto) _
                & " " & "elemento trovato"
        Else
            ' Only the zero case disables the edit, delete and detail buttons here;
            ' DataGridView1_SelectionChanged enables them again when a row becomes current.
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If

        If Conto > 0 Then
            ' The same filter and parameter are used again, with the rows sorted by the filtered
            ' column. Grid row Riga receives the Riga-th record in that order.
            query = "SELECT * FROM Fornitori WHERE " & Riempi & " LIKE @Testo ORDER BY " & Riempi & ""
            Comand = New MySqlCommand(query, objConnection)
            Comand.Parameters.AddWithValue("@Testo", "%" & Testo & "%")
            Records = Comand.ExecuteReader

            For Riga = 0 To Conto - 1
                Records.Read()
                ' Grid cells are filled by ordinal from SELECT *, so they follow the physical
                ' column order of Fornitori: cells 5 to 10 take columns 20, 24, 17, 12, 13 and 18.
                ' Adding or reordering table columns shifts every mapping here.
                DataGridView1.Rows.Item(Riga).Cells(0).Value = (Records(0))
                DataGridView1.Rows.Item(Riga).Cells(1).Value = Records(1).ToString()
                DataGridView1.Rows.Item(Riga).Cells(2).Value = Records(2).ToString()
                DataGridView1.Rows.Item(Riga).Cells(3).Value = Records(3).ToString()
                DataGridView1.Rows.Item(Riga).Cells(4).Value = Records(4).ToString()
                DataGridView1.Rows.Item(Riga).Cells(5).Value = Records(20).ToString()
                DataGridView1.Rows.Item(Riga).Cells(6).Value = Records(24).ToString()
                DataGridView1.Rows.Item(Riga).Cells(7).Value = Records(17).ToString()
                DataGridView1.Rows.Item(Riga).Cells(8).Value = Records(12).ToString()
                DataGridView1.Rows.Item(Riga).Cells(9).Value = Records(13).ToString()
                DataGridView1.Rows.Item(Riga).Cells(10).Value = Records(18).ToString()
            Next
            Records.Close()

        End If

        ' On success the code closes the connection and falls through into the Errore label.
        ' Err.Number is 0 there, so the error block is skipped.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

Errore:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The log line records day/month/year, hour:minute without zero padding, the error
            ' number, Erl, the form name and Err.Description, and ends with a line break so
            ' entries stack.
            MsgBox("Unexpected error" & _
                Str(Err.Number) & " in Form " & _
                Me.Name.ToString + vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim rowLog As String = Application.StartupPath & "\Error.log"
            Dim RowErr(17) As String
            RowErr(0) = Now.Day.ToString + "/"
            RowErr(1) = Now.Month.ToString + "/"
            RowErr(2) = Now.Year.ToString + " Ora:"
            RowErr(3) = Now.Hour & ":"
            RowErr(4) = Now.Minute & " - Error Number: "
            RowErr(5) = Err.Number & " Line:"
            RowErr(6) = Erl() & " in Form "
            RowErr(7) = Me.Name.ToString + " - Descrizione Tecnica: "
            RowErr(8) = Err.Description + vbCrLf
            System.IO.File.AppendAllText(rowLog, RowErr(0) & RowErr(1) & RowErr(2) & RowErr(3) & RowErr(4) & RowErr(5) & RowErr(6) & RowErr(7) & RowErr(8))
        Else
        End If

    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The detail form is opened only when the grid has rows; this form then closes.
        If DataGridView1.RowCount <> 0 Then
            zSchedaFornitore.MdiParent = Principale
            zSchedaFornitore.Show()
            Me.Close()
        End If
    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
        If DataGridView1.CurrentRow.Index <= -1 Then
            ModFornitore.MdiParent = Principale
            ModFornitore.Show()
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.Rows.Count > 0 Then
            Call eliminaselezionato()
        End If
    End Sub

    Private Sub eliminaselezionato()
        On Error GoTo Errore:
        ' MsgBox returns 6 for Yes. The prompt shows cells 1 to 3 of the current row so the user
        ' can confirm which supplier will be removed.
        If MsgBox("Eliminare " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = 6 Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim query As String
            query = "DELETE FROM Fornitori WHERE ID = @ID"
            Dim Comand As MySqlCommand
            Dim Record As MySqlDataAdapter
            Comand = New MySqlCommand(query, objConnection)
            ' The row is deleted by the hidden ID in cell 0 of the current row, not by any of the
            ' visible fields.
            Comand.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
            Record = Comand.ExecuteScalar

            ' The delete and the audit insert are separate statements with a close and reopen
            ' between them and no transaction. If the insert fails, the delete has already taken
            ' effect.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim zUtente As String = Principale.TextBox6.Text

            ' Each deletion writes an audit row to Operazioni with the user name from
            ' Principale.TextBox6.
            query = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"

            Dim ComandN As MySqlCommand
            Dim RecordN As MySqlDataAdapter
            ComandN = New MySqlCommand(query, objConnection)
            ComandN.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date(), "D"))
            ' Ora is the DataMySql "D" date followed by an unpadded time, for example "9:5:3" at
            ' five past nine and three seconds.
            ComandN.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date(), "D") & " " & Now.Hour() & ":" & Now.Minute() & ":" & Now.Second())
            ' The grid has not been refreshed yet, so the current row still holds the deleted
            ' supplier's values for the audit text.
            ComandN.Parameters.AddWithValue("@Testo", "Eliminato il fornitore " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value.ToString & " (" & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value.ToString & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value.ToString & ") ")
            ComandN.Parameters.AddWithValue("@Utente", zUtente)
            RecordN = ComandN.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' Reloading drops the deleted supplier from the grid and updates the count label.
            Call clearlista()
            Call riempilista()
        End If
Errore:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & _
                Str(Err.Number) & " in Form " & _
                Me.Name.ToString + vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim rowLog As String = Application.StartupPath & "\Error.log"
            Dim RowErr(17) As String
            RowErr(0) = Now.Day.ToString + "/"
            RowErr(1) = Now.Month.ToString + "/"
            RowErr(2) = Now.Year.ToString + " Ora:"
            RowErr(3) = Now.Hour & ":"
            RowErr(4) = Now.Minute & " - Error Number: "
            RowErr(5) = Err.Number & " Line:"
            RowErr(6) = Erl() & " in Form "
            RowErr(7) = Me.Name.ToString + " - Descrizione Tecnica: "
            RowErr(8) = Err.Description + vbCrLf
            System.IO.File.AppendAllText(rowLog, RowErr(0) & RowErr(1) & RowErr(2) & RowErr(3) & RowErr(4) & RowErr(5) & RowErr(6) & RowErr(7) & RowErr(8))
        Else
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.Rows.Count > 0 Then
            Call modificacliente()
        End If
    End Sub

    ''' <summary>
    ''' Unlike InsNuovo and Button5_Click, this opens the edit form without closing the list.
    ''' </summary>
    Private Sub modificacliente()
        zModFornitore.MdiParent = Principale
        zModFornitore.Show()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Edit, delete and detail are enabled only when the grid has a current row; with no rows
        ' CurrentRow is Nothing and all three are disabled.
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
        ' Double-clicking any cell opens the same edit form as Button2, also leaving this list
        ' open.
        If DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.CurrentRow.Index <> DataGridView1.RowCount Then
            zModFornitore.MdiParent = Principale
            zModFornitore.Show()
        End If
    End Sub
End Class
