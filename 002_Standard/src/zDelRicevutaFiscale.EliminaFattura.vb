' Removes a fiscal receipt (ricevuta fiscale) from a MySQL database and keeps the on-screen totals
' in step while its lines are removed one by one. The line grid DataGridView1 feeds a four-row VAT
' summary in DataGridView2, with rows 0 to 3 for Esente, 4, 10 and 20, and a one-row grand total
' in DataGridView3. A right-click on a line subtracts it from both summary grids, while
' cancellafattura resets every total to "0,00" and clears the client fields. Button6 asks for
' confirmation, then eliminafattura deletes the receipt's rows in several tables by its ID and
' writes an entry to Operazioni. Both database methods here open the shared objConnection on
' demand and close it again, also in their error handler, which shows a message and appends a line
' to Error.log beside the executable.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared by cancellafattura together with the grids and client fields.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' After a Yes, removes the current line and subtracts its amounts from the summary grids. When
    ''' the last line goes, every total is reset and Button6 is disabled.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' On success the flow falls into the label with Err.Number at 0 and exits. A null cell or
        ' a non-numeric total jumps there with an error to report and log.
        On Error GoTo ErrorHandler
        Dim ii As Integer
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim z As Integer = 0
                Dim iva As Integer
                ' Cell 6 holds the rate as text, and the Select turns it into summary row z. For
                ' example, "10" gives z = 2. Any other text leaves z at 0, so the amounts come off
                ' the Esente row.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        z = 0
                        iva = 0
                    Case "4"
                        z = 1
                        iva = 4
                    Case "10"
                        z = 2
                        iva = 10
                    Case "20"
                        z = 3
                        iva = 20
                End Select
                ' The line's cell 5 comes off column 0 of summary row z, and cells 7 and 8 come
                ' off columns 2 and 3 of that row and off the two grand totals in DataGridView3.
                ' For example, a row total of 100,00 minus a line of 30,00 leaves 70,00. This must
                ' run before RemoveAt, because it reads CurrentRow.
                DataGridView2.Rows(z).Cells(0).Value = DataGridView2.Rows(z).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(z).Cells(2).Value = DataGridView2.Rows(z).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(z).Cells(3).Value = DataGridView2.Rows(z).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the grid becomes empty, the totals are written as the literal "0,00"
                ' instead of being left as the result of the subtractions.
                If DataGridView1.Rows.Count = 0 Then
                    For ii = 0 To 3
                        DataGridView2.Rows(ii).Cells(0).Value = "0,00"
                        DataGridView2.Rows(ii).Cells(2).Value = "0,00"
                        DataGridView2.Rows(ii).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    ' With no lines left, the receipt cannot be deleted through Button6 until
                    ' another selection enables it.
                    Button6.Enabled = False
                End If
            End If
        End If
        ' Outside both If blocks, so it runs on every mouse-down, left clicks and No answers
        ' included.
        controlloartiva()
ErrorHandler:
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim Linea As String
        Dim percorso As String = Application.StartupPath & "\Error.log"
        Linea = Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
        System.IO.File.AppendAllText(percorso, Linea)
    End Sub
    ''' <summary>
    ''' Scans rate cell 6 of each line for "0". The first match sets ARTIVA to 1, shows ComboBox6
    ''' disabled with TextBox13, Label17 and Label18, and stops the scan. Lines before a match set
    ''' ARTIVA to 0 and hide those controls. For example, with rates "10" then "0", the first pass
    ''' hides the controls and the second shows them. With an empty grid the loop body never runs,
    ''' so ARTIVA and the controls keep their previous state.
    ''' </summary>
    Private Sub controlloartiva()
        Dim p As Integer = 0
        For p = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(p).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears only the on-screen receipt; no database call is made.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della ricevuta fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' Empties the lines, resets summary cells 0, 2 and 3 of all four rows and both grand totals,
    ''' then clears TextBox23 and the client fields. Unlike the mouse handler, it leaves Button6 as
    ''' it is.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo ErrorHandler
        DataGridView1.Rows.Clear()
        Dim i As Integer
        ' Rows 0 to 3 match the four rates handled on right-click. DataGridView2 needs at least
        ' four rows, or the error handler fires.
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
ErrorHandler:
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim Linea As String
        Dim percorso As String = Application.StartupPath & "\Error.log"
        Linea = Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
        System.IO.File.AppendAllText(percorso, Linea)
    End Sub
    ''' <summary>
    ''' Clears ComboBox8's text and eleven text boxes. No list selection is reset.
    ''' </summary>
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
    End Sub
    ''' <summary>
    ''' Marking every key as handled blocks typing, so the value changes only through the list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Comparison binds tighter than And, so this reads Button3.Enabled And (Button5.Enabled =
        ' True). Button6 is enabled only when both buttons are enabled.
        If Button3.Enabled And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces PrintDialog1 on each click, so it opens with default printer
        ' settings.
        PrintDialog1 = New System.Windows.Forms.PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Looks up the Materiale row whose CodInterno equals ComboBox5's text. It copies result
    ''' columns 1 and 5, taken by position from SELECT *, into TextBox11 and TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrorHandler
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Comando As MySql.Data.MySqlClient.MySqlCommand
        Dim Reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim CodiceAzienda As String = ComboBox5.Text
        Dim Testo2 As String = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Comando = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
        Comando.Parameters.AddWithValue("@CodInterno", CodiceAzienda)
        Reader = Comando.ExecuteReader
        ' With no matching row, reading Item raises an error, and the handler reports and logs it.
        Reader.Read()
        TextBox11.Text = (Reader.Item(1)).ToString
        TextBox12.Text = (Reader.Item(5)).ToString
        Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' The success path also reaches this label. The state checks close the reader and connection only
' if they are still open.
ErrorHandler:
        If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim Linea As String
        Dim percorso As String = Application.StartupPath & "\Error.log"
        Linea = Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
        System.IO.File.AppendAllText(percorso, Linea)
    End Sub
    ''' <summary>
    ''' After a Yes, deletes the receipt and reloads the receipt list. Whatever the answer,
    ''' ComboBox7, ComboBox9 and Button6 end disabled, so a receipt must be selected again.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If MsgBox("Eliminare la Ricevuta Fiscale N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
    ''' <summary>
    ''' Counts the RicevuteFiscali rows whose Numero and Anno match ComboBox7 and ComboBox1. If
    ''' there are any, it reads the ID and deletes the receipt's rows from each related table, with
    ''' the lines removed before the header. It then logs the operation. The statements run one at a
    ''' time with no transaction, so an error partway leaves the earlier deletions in place.
    ''' </summary>
    Private Sub eliminafattura()
        On Error GoTo ErrorHandler
        Dim i As Integer
        Dim Comando As MySql.Data.MySqlClient.MySqlCommand
        Dim Command As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim datacorrente As Date = Date.Now.Date
        Dim day As Integer = datacorrente.Day
        Dim month As Integer = datacorrente.Month
        i = datacorrente.Year
        Command.Connection = objConnection
        Dim Testo2 As String = "SELECT count(*) FROM RicevuteFiscali WHERE Numero=@Numero AND Anno=@Anno"
        Comando = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
        Comando.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Comando.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim Reader1 As MySql.Data.MySqlClient.MySqlDataReader = Comando.ExecuteReader

        Reader1.Read()
        ' Declared without a type, so the count stays an Object and the comparison with 0 below is
        ' late-bound.
        Dim intNumeroRecord = (Reader1.Item(0))
        Reader1.Close()
        If intNumeroRecord > 0 Then
            Dim IDricevuta As Integer
            Testo2 = "SELECT ID FROM RicevuteFiscali WHERE Numero=@Numero AND Anno=@Anno"
            Dim Reader As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
            Reader.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            Reader.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim Reader2 As MySql.Data.MySqlClient.MySqlDataReader
            Reader2 = Reader.ExecuteReader
            Reader2.Read()
            ' If several rows share the same Numero and Anno, only the first ID returned is used.
            IDricevuta = (Reader2.Item(0))
            Reader2.Close()
            Dim intNumeroRecord2 As Integer

            ' ExecuteScalar here only executes the DELETE; its return value is not read.
            Testo2 = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & IDricevuta & ""
            Comando = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
            Dim RisultatoScalare As MySql.Data.MySqlClient.MySqlDataAdapter = Comando.ExecuteScalar
            Testo2 = "DELETE FROM RicevuteFiscali WHERE ID=" & IDricevuta & ""
            Comando = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
            Dim RisultatoScalare2 As MySql.Data.MySqlClient.MySqlDataAdapter = Comando.ExecuteScalar
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClienteRicevutaFiscale WHERE Fattura", "IntestazioneRicevutaFiscale WHERE Fattura", "IvaRicFisc WHERE IDFattura", "Table03RF WHERE Codice"}
                ' Each array entry holds a table and its key column. For example, "IvaRicFisc
                ' WHERE IDFattura" becomes "DELETE FROM IvaRicFisc WHERE IDFattura=@p0", with
                ' IDricevuta supplied for @p0.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", IDricevuta)
            Next
            ' CampoA7 is compared with the ID as quoted text. An ID of 57, for example, matches
            ' CampoA7 = '57'. The DELETE below runs only when this count is above zero.
            Testo2 = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & IDricevuta & "'"
            Comando = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
            Dim Reader100 As MySql.Data.MySqlClient.MySqlDataReader
            Reader100 = Comando.ExecuteReader
            Reader100.Read()
            intNumeroRecord2 = (Reader100.Item(0))
            Reader100.Close()
            If intNumeroRecord2 > 0 Then
                Testo2 = "DELETE FROM Table01 WHERE CampoA7='" & IDricevuta & "'"
                Comando = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
                Dim RisultatoScalare1000 As MySql.Data.MySqlClient.MySqlDataAdapter = Comando.ExecuteScalar
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim Testo100 As String = Principale.TextBox6.Text
            ' Data takes today's date from Principale.DataMySql. Ora takes the same date string, a
            ' space, and the time as H:M:S without zero padding, such as 9:5:7. The user stored is
            ' the text of Principale.TextBox6.
            Testo2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim Comando1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(Testo2, objConnection)
            Comando1.Parameters.AddWithValue("@Testo", "Eliminata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            Comando1.Parameters.AddWithValue("@Utente", Testo100)
            Dim RisultatoScalare3 As MySql.Data.MySqlClient.MySqlDataAdapter = Comando1.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Shown only after every statement has run without raising an error.
            MsgBox("Ricevuta Fiscale eliminata")
        Else
            ' A count of zero deletes nothing and only warns.
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
ErrorHandler:
        ' Reached both after a normal finish and after an error, so the connection is closed
        ' either way.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number = 0 Then Exit Sub
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim Linea As String
        Dim percorso As String = Application.StartupPath & "\Error.log"
        Linea = Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
        System.IO.File.AppendAllText(percorso, Linea)
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Allows digits, Backspace (code 8) and the comma (code 44), and blocks any other key, so
        ' amounts are typed with a comma decimal separator.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' A click clears the "0,00" placeholder so a new amount can be typed. Any other text is
        ' kept.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, Backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, Backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

    ''' <summary>
    ''' Blocks typing in the year list, so only listed entries can be chosen.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A real year enables the month list, refills it, disables and clears the receipt number,
        ' and resets the on-screen receipt. The "Selezionare un Anno." prompt changes nothing.
        If Not ComboBox1.Text = "Selezionare un Anno." And Not ComboBox1.Text = "Nessuna ricevuta fiscale emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ricevuta fiscale emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub

End Class
