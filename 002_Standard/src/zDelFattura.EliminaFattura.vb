' Lets the user choose an invoice by year and number, review its lines and VAT summary, and delete
' it from the MySQL database. DataGridView1 holds the invoice lines, DataGridView2 four VAT-rate
' summary rows and DataGridView3 the totals; removing one line or clearing the invoice keeps these
' three grids in step by subtracting or zeroing. Deletion starts in Button6_Click, which calls
' eliminafattura and then reads fatturaNonEliminata to decide whether to go on with the online
' update or refill the invoice list. Database work shares objConnection, which is opened on demand
' when found closed. Each method using On Error reports a failure with a message box and a line
' appended to Error.log in the application folder.
Imports MySql.Data.MySqlClient
Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The four VAT rates; DataGridView1_MouseDown maps them in order to summary rows 0 to 3 of
    ''' DataGridView2.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    ''' <summary>
    ''' Set True by eliminafattura's error handler and read by Button6_Click, which stops at once
    ''' when it is set.
    ''' </summary>
    Dim fatturaNonEliminata As Boolean

    ''' <summary>
    ''' ComboBox10 gives the numbering that eliminafattura matches together with number and year;
    ''' ComboBox9 is enabled or disabled by the year choice, and TextBox23 and ComboBox8 are cleared
    ''' when the invoice view is reset.
    ''' </summary>
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' A right-click on a non-empty line grid, once confirmed, removes the current line and takes
    ''' its amounts out of the VAT summary and totals. controlloartiva runs after any mouse press on
    ''' the grid, confirmed or not, so the zero-rate controls are re-checked on every click.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errHandler
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim rigaIva As Integer
                rigaIva = 0
                Dim aliquota As Integer
                Dim ivaRiga As String = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString()
                ' The rate in cell 6 chooses the summary row, FIVA1 to FIVA4 giving rows 0 to 3. A
                ' rate equal to none of them leaves rigaIva at 0, so the first summary row is the
                ' one adjusted.
                Select Case ivaRiga
                    Case FIVA1
                        rigaIva = 0
                        aliquota = FIVA1
                    Case FIVA2
                        rigaIva = 1
                        aliquota = FIVA2
                    Case FIVA3
                        rigaIva = 2
                        aliquota = FIVA3
                    Case FIVA4
                        rigaIva = 3
                        aliquota = FIVA4
                End Select
                ' The line's values are subtracted from its rate row in the VAT summary (cell 5
                ' from column 0, cell 7 from column 2, cell 8 from column 3) and from the totals
                ' in DataGridView3. This must happen before RemoveAt, because every value is read
                ' through CurrentRow.
                DataGridView2.Rows.Item(rigaIva).Cells(0).Value = DataGridView2.Rows.Item(rigaIva).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value
                ' Example: for a line at FIVA2 with cell 7 = 22, a summary row 1 column 2 holding
                ' 44 becomes 22.
                DataGridView2.Rows.Item(rigaIva).Cells(2).Value = DataGridView2.Rows.Item(rigaIva).Cells(2).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows.Item(rigaIva).Cells(3).Value = DataGridView2.Rows.Item(rigaIva).Cells(3).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last line is gone, the summary and totals are set to the text "0,00"
                ' rather than kept at computed remainders, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For i = 0 To 3
                        DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If

        controlloartiva()
' Normal execution also falls through this label; the block below runs only when an error was
' raised.
errHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Write Error to Log File
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            ' Day, month, hour and minute are not zero-padded, so 9:05 is logged as "Ora:9:5".
            Dim testoLog As String = _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(path, testoLog)
            Return
        End If
    End Sub
    ''' <summary>
    ''' Scans the lines for a rate of "0". The first such line sets ARTIVA to 1, shows ComboBox6
    ''' disabled with TextBox13 and Labels 17 and 18 visible, and stops. Lines with other rates set
    ''' the opposite state, so the end result depends on whether any zero-rate line exists. With no
    ''' lines the loop does not run and the previous state stays.
    ''' </summary>
    Private Sub controlloartiva()


        Dim i As Integer

        For i = 0 To DataGridView1.RowCount - 1
            Dim perc
            perc = DataGridView1.Rows(i).Cells(6).Value
            If perc = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True

                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' Resets the whole invoice view: the line grid is emptied, the four summary rows and totals
    ''' are set to "0,00", and TextBox23 and the client fields are cleared. It expects DataGridView2
    ''' to have at least four rows and DataGridView3 at least one; fewer rows raise an error that
    ''' goes to the handler.
    ''' </summary>
    Private Sub cancellafattura()

        On Error GoTo errHandler

        DataGridView1.Rows.Clear()

        For i = 0 To 3
            DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()

errHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Write Error to Log File
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            Dim testoLog As String = _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(path, testoLog)
            Return
        End If
    End Sub
    ''' <summary>
    ''' Clears the client fields; in this file it is called from cancellafattura.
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
    ''' Marking every key as handled stops typing, so ComboBox4 changes by picking from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when both Button3 and Button5 are enabled.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()


    End Sub
    ''' <summary>
    ''' Looks up the chosen internal code in Materiale and copies column 1 to TextBox11 and column 5
    ''' to TextBox12. When no row matches, Read returns False and reading Item raises an error that
    ''' goes to the handler. The connection is closed at the label on both the normal path and the
    ''' error path.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo errHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL As String
        Dim osqlCommand As MySqlCommand
        Dim sqlReader As MySqlDataReader
        Dim r_usr As String = Me.ComboBox5.Text
        Dim stringa01 As String
        Dim stringa02 As String
        sSQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"

        osqlCommand = New MySqlCommand(sSQL, objConnection)
        osqlCommand.Parameters.AddWithValue("@CodInterno", r_usr)
        sqlReader = osqlCommand.ExecuteReader
        sqlReader.Read()
        stringa01 = sqlReader.Item(1)
        stringa02 = sqlReader.Item(5)
        TextBox11.Text = stringa01
        TextBox12.Text = stringa02
        sqlReader.Close()
errHandler:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Write Error to Log File
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            Dim testoLog As String = _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(path, testoLog)
            Return
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, eliminafattura does the deletion. A nonzero Principale.TextBoxFOL
    ''' selects the online path: UpFatturaOnLine runs, SbloccaFattureOnline runs when neither
    ''' ModFattura nor InsFattura is visible, and the form closes. Otherwise riempicombofatture is
    ''' called to refill the invoice list.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click


        Select Case MsgBox("Eliminare la Fattura N°" + ComboBox7.Text + " dell'anno " + ComboBox1.Text + " ?", MsgBoxStyle.YesNo)
            Case MsgBoxResult.Yes

                ' eliminafattura handles its own errors and returns normally; the steps below
                ' run only when the deletion did not fail.
                Call eliminafattura()
                ' Without this check, the online update and the list refresh would run for an
                ' invoice that is still in the database.
                If fatturaNonEliminata Then Exit Sub
                If Principale.TextBoxFOL.Text <> 0 Then
                    Call UpFatturaOnLine()
                End If

                If Principale.TextBoxFOL.Text <> 0 Then
                    If Not ModFattura.Visible And Not InsFattura.Visible Then
                        Call SbloccaFattureOnline()
                    End If
                    ' Closing and leaving here skips the control disabling below.
                    Me.Close()
                    Exit Sub
                Else
                    riempicombofatture()

                End If
        End Select
        ' Also reached when the user answers No, so declining still disables ComboBox7, ComboBox9
        ' and Button6.
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False

        Button6.Enabled = False


    End Sub
    ''' <summary>
    ''' Removes the selected invoice and its dependent rows, then writes an entry to Operazioni.
    ''' Errors are caught inside and reported through fatturaNonEliminata rather than raised to the
    ''' caller.
    ''' </summary>
    Private Sub eliminafattura()

        ' Reset first, so a failure from an earlier call does not stop the follow-up steps in
        ' Button6_Click this time.
        fatturaNonEliminata = False
        On Error GoTo errHandler
        Dim sSQL As String
        Dim osqlCommand As MySqlCommand
        Dim idFattura As Integer

        Dim oggi As Date
        Dim sqlReader As MySqlDataReader
        Dim giorno As Integer
        Dim mese As Integer
        Dim anno As Integer
        Dim conteggio As Object
        Dim cmd As New MySqlCommand()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection


        oggi = Date.Now.Date
        giorno = oggi.Day
        mese = oggi.Month
        anno = oggi.Year


        ' The invoice is identified by number (ComboBox7), year (ComboBox1) and numbering
        ' (ComboBox10). A count of zero shows "Nessun dato da eliminare" and deletes nothing.
        sSQL = "SELECT count(*) FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione"
        osqlCommand = New MySqlCommand(sSQL, objConnection)
        osqlCommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        osqlCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        osqlCommand.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        sqlReader = osqlCommand.ExecuteReader
        sqlReader.Read()
        conteggio = sqlReader.Item(0)
        sqlReader.Close()
        If conteggio > 0 Then
            ' If several rows match, Read takes the first, and only that ID is deleted.
            sSQL = "SELECT ID FROM Fatture WHERE Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione"
            Dim ocomando As New MySqlCommand(sSQL, objConnection)
            ocomando.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            ocomando.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            ocomando.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            Dim rs As MySqlDataReader = ocomando.ExecuteReader
            rs.Read()

            idFattura = rs.Item(0)
            rs.Close()
            ' Dependent rows are removed by the ID read above, so the ID has to be read before the
            ' Fatture row itself is deleted.
            sSQL = "DELETE FROM ContenutoFattura WHERE Fattura=" & idFattura & ""

            Dim sqlCommand2 = New MySqlCommand(sSQL, objConnection)
            Dim sqlAdapter2 As MySqlDataAdapter

            sqlAdapter2 = sqlCommand2.ExecuteScalar()

            sSQL = "DELETE FROM Fatture WHERE ID=" & idFattura & ""

            Dim sqlCommand = New MySqlCommand(sSQL, objConnection)
            Dim sqlAdapter As MySqlDataAdapter

            sqlAdapter = sqlCommand.ExecuteScalar()
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClienteFattura WHERE Fattura", "IntestazioneFattura WHERE Fattura", "IvaFatture WHERE IDFattura", "Table03 WHERE Codice"}
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", idFattura)
            Next

            ' Table01 rows whose CampoA1 holds the invoice ID as text are counted and, if there
            ' are any, deleted.
            sSQL = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & idFattura & "'"
            osqlCommand = New MySqlCommand(sSQL, objConnection)
            sqlReader = osqlCommand.ExecuteReader
            sqlReader.Read()

            Dim righeTable01 As Integer = sqlReader.Item(0)
            sqlReader.Close()
            If righeTable01 > 0 Then
                sSQL = "DELETE FROM Table01 WHERE CampoA1='" & idFattura & "'"
                Dim sqlCommand3 = New MySqlCommand(sSQL, objConnection)
                Dim sqlAdapter3 As MySqlDataAdapter

                sqlAdapter3 = sqlCommand3.ExecuteScalar()

            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' The user name written to the log comes from Principale.TextBox6.
            Dim testo As String = Principale.TextBox6.Text
            ' Data gets the date from Principale.DataMySql, and Ora gets the same date followed by
            ' time parts without padding, so 9:05:03 becomes "9:5:3". The text and the user are
            ' passed as parameters.
            sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim sqlCommand4 = New MySqlCommand(sSQL, objConnection)
            sqlCommand4.Parameters.AddWithValue("@Testo", "Eliminata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            sqlCommand4.Parameters.AddWithValue("@Utente", testo)
            Dim sqlAdapter4 As MySqlDataAdapter
            sqlAdapter4 = sqlCommand4.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Fattura eliminata", MsgBoxStyle.OkOnly)
        Else
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If


errHandler:
        ' Any error in the steps above ends up here: the flag tells Button6_Click to stop, and the
        ' connection is closed. No transaction wraps the statements, so deletions that ran before
        ' the error are not undone here.
        If Err.Number Then
            fatturaNonEliminata = True
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Write Error to Log File
            Dim path As String = Application.StartupPath & "\" + "Error.log"
            Dim testoLog As String = _
            DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            System.IO.File.AppendAllText(path, testoLog)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Accepts digits, backspace (8) and the comma (44) used as the decimal separator, so "12,50"
    ''' can be typed while "." and letters are dropped.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so typing starts fresh; any other value is kept for
    ''' editing.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' As with ComboBox4, typed keys are discarded so the year changes by picking from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Picking a real year enables ComboBox9, calls riempimesi, and clears the number choice and
    ''' the shown invoice. "Nessuna fattura emessa" disables ComboBox9, ComboBox7 and ComboBox8. The
    ''' "Selezionare un Anno." placeholder changes nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura emessa" Then
            ComboBox9.Enabled = True

            riempimesi()

            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            Call cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna fattura emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False

        End If
    End Sub
End Class
