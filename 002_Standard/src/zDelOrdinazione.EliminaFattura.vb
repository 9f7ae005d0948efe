' Deletes orders from the database and edits the order loaded on this form. Choosing a year in
' ComboBox1 fills the month list ComboBox9 from Ordinazioni. The order's lines sit in
' DataGridView1, with per-rate totals in rows 0 to 3 of DataGridView2 and grand totals in row 0 of
' DataGridView3; right-clicking a line or pressing Button8 keeps those totals in step. Button6
' removes the order picked by number and year from several related tables, writes an entry to
' Operazioni and then calls riempicombofatture. Each database method opens the shared
' objConnection if it is closed and closes it afterwards, and on error jumps to a PROC_ERR block
' that shows a message and appends a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a right-click on a non-empty grid can delete a line, and only after a Yes to the prompt
    ''' showing the description in column 2. Other buttons and a No answer change no data, but
    ''' controlloartiva still runs at the end of every mouse-down.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' A runtime error anywhere below, such as a cell that cannot be subtracted, jumps straight
        ' to PROC_ERR, so controlloartiva is skipped for that click.
        On Error GoTo PROC_ERR
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then
                Dim IVA As Integer
                Dim INDI As Integer = 0
                Dim TY As Integer
                ' Column 6 holds the VAT rate text. Esente, 4, 10 and 20 map to DataGridView2 rows
                ' 0 to 3. Any other text leaves INDI at 0, so the amounts come off the Esente row.
                Dim SS As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                If SS = "Esente" Then
                    INDI = 0
                    IVA = 0
                ElseIf SS = "4" Then
                    INDI = 1
                    IVA = 4
                ElseIf SS = "10" Then
                    INDI = 2
                    IVA = 10
                ElseIf SS = "20" Then
                    INDI = 3
                    IVA = 20
                End If

                ' The current row is read here, before RemoveAt below, because removing it moves
                ' CurrentRow to another line. Column 5 comes off the rate row's column 0. Columns
                ' 7 and 8 come off both that rate row and the grand totals in DataGridView3.
                ' Example: rate row 2 shows 100,00 and the line holds 40,00 in column 5, so the
                ' row drops to 60.
                DataGridView2.Rows(INDI).Cells(0).Value = DataGridView2.Rows(INDI).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(INDI).Cells(2).Value = DataGridView2.Rows(INDI).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(INDI).Cells(3).Value = DataGridView2.Rows(INDI).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' Removal comes only after every total has been reduced, since each subtraction
                ' reads the line through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once the last line is gone, the totals are written back as the "0,00" text that
                ' cancellafattura also uses, instead of whatever the running subtractions left.
                If DataGridView1.Rows.Count = 0 Then
                    For TY = 0 To 3
                        DataGridView2.Rows(TY).Cells(0).Value = "0,00"
                        DataGridView2.Rows(TY).Cells(2).Value = "0,00"
                        DataGridView2.Rows(TY).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If


        ' This recomputes ARTIVA and the extra controls from the lines that remain, so it has to
        ' follow the removal.
        controlloartiva()

' On the normal path execution falls through this label with Err.Number at 0, so nothing is shown
' or logged.
PROC_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            ' The log line holds day/month/year and hour:minute without zero padding, then the
            ' error number, Err.Erl, the form name and the error description.
            System.IO.File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' ARTIVA starts at 0 with the extra controls hidden; the first line whose cell 6 equals "0"
    ''' sets it to 1, shows them and stops the loop.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Int32
        ' Everything is reset first, so with no matching line, or with an empty grid where the
        ' loop body never runs, ARTIVA stays 0, ComboBox6 stays enabled and the four controls stay
        ' hidden.
        ARTIVA = 0
        ComboBox6.Enabled = True
        ComboBox6.Visible = False
        TextBox13.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        For i = 0 To DataGridView1.RowCount - 1 Step 1
            ' The match is against the text "0", which the mouse-down handler does not map to any
            ' rate row; such a line would have its amounts taken off row 0.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then clears only what the form shows; no database row is touched.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the lines grid and resets all four rate rows and the grand totals to "0,00", then
    ''' blanks TextBox23 and the client fields. Because every line goes at once, no subtraction is
    ''' needed. Unlike the last-line case in the mouse-down handler, Button6 is left as it is.
    ''' ComboBox1's handler also calls this when a year is picked.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo PROC_ERR
        DataGridView1.Rows.Clear()
        Dim I As Integer
        For I = 0 To 3
            DataGridView2.Rows(I).Cells(0).Value = "0,00"
            DataGridView2.Rows(I).Cells(2).Value = "0,00"
            DataGridView2.Rows(I).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()

PROC_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Blanks the client text fields on screen only.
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
    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discarding every keystroke means ComboBox4 can be changed only by picking from its list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled; otherwise any change
        ' of selection disables it.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces the field each time, and its result is not read, so nothing is
        ' printed from here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Looks up the Materiale row whose CodInterno equals ComboBox5's text and copies columns 1
        ' and 5 of the first match into TextBox11 and TextBox12.
        On Error GoTo PROC_ERR
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myStrSql As String

        Dim SS As String = ComboBox5.Text

        myStrSql = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"

        Dim objCommand As New MySqlCommand(myStrSql, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", SS)
        Dim objReader As MySqlDataReader

        objReader = objCommand.ExecuteReader
        ' With no matching row, Read returns False and the reads by index below raise an error,
        ' which takes the PROC_ERR path that closes the reader and the connection.
        objReader.Read()

        ' Positions 1 and 5 follow the table's column order, because the query uses SELECT *.
        TextBox11.Text = objReader(1).ToString
        TextBox12.Text = objReader(5).ToString


        objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

PROC_ERR:
        If Err.Number <> 0 Then
            ' The reader is closed before the connection; it is Nothing if the error came before
            ' ExecuteReader returned.
            If objReader IsNot Nothing Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The prompt names the order by ComboBox7, the number, and ComboBox1, the year, which are
        ' the same values eliminafattura uses to find it.
        If MsgBox("Eliminare l'ordinazione N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", vbYesNo) = vbYes Then
            eliminafattura()
            riempicombofatture()
        End If
        ' Whatever the answer, the order and month combos and Button6 end up disabled, so the user
        ' has to pick again before another delete.
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
    ''' <summary>
    ''' Finds the order by number and year, removes it with its dependent rows, logs the deletion
    ''' and reports the outcome in a message box. If no order matches, it only shows "Nessun dato da
    ''' eliminare".
    ''' </summary>
    Private Sub eliminafattura()
        On Error GoTo PROC_ERR
        Dim Anno As Integer
        Dim MyStrSQL As String
        Dim myCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCommand.Connection = objConnection

        Dim Qtotali As Integer
        Dim Data As DateTime = DateTime.Now
        Dim Giorno As Integer = Data.Date.Day
        Dim Mese As Integer = Data.Date.Month
        Anno = Data.Date.Year

        Dim myCommandEsenti As MySqlCommand
        Dim cn As MySqlDataReader
        ' The count comes first, so a missing order produces a message rather than a failed Read
        ' on the ID query.
        MyStrSQL = "SELECT count(*) FROM Ordinazioni WHERE Numero=@Numero AND Anno=@Anno"

        Dim myCommandCount As New MySqlCommand(MyStrSQL, objConnection)
        myCommandCount.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        myCommandCount.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim myReaderCount As MySqlDataReader
        myReaderCount = myCommandCount.ExecuteReader
        myReaderCount.Read()
        Dim readercount As Object = myReaderCount.Item(0)
        myReaderCount.Close()
        ' readercount is an Object holding the count, so this comparison is late-bound.
        If readercount > 0 Then
            MyStrSQL = "SELECT ID FROM Ordinazioni WHERE Numero=@Numero AND Anno=@Anno"

            myCommandEsenti = New MySqlCommand(MyStrSQL, objConnection)
            myCommandEsenti.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            myCommandEsenti.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            cn = myCommandEsenti.ExecuteReader
            ' Only the first returned row is read, so if several orders share the number and year,
            ' only that row's ID is used for all the deletes below.
            cn.Read()
            Qtotali = cn.Item(0)
            cn.Close()
            Dim myStrSQLContenuto As String
            ' Qtotali is an Integer, so the text joined into the statement is just the order ID's
            ' digits. The contents go first, then the order row itself.
            myStrSQLContenuto = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & Qtotali & ""
            Dim myCommandContenuto As New MySqlCommand(myStrSQLContenuto, objConnection)
            Dim myReaderContenuto As MySqlDataAdapter
            myReaderContenuto = myCommandContenuto.ExecuteScalar()
            MyStrSQL = "DELETE FROM Ordinazioni WHERE ID=" & Qtotali & ""
            Dim myCommandOrdinazione As New MySqlCommand(MyStrSQL, objConnection)
            Dim myReaderOrdinazioni As MySqlDataAdapter
            myReaderOrdinazioni = myCommandOrdinazione.ExecuteScalar()
            ' The order's client, header, VAT rates and ordered goods go with it.
            For Each tabella As String In {"ClienteOrdinazione WHERE Fattura", "IntestazioneOrdinazione WHERE Fattura", "IvaOrdinazioni WHERE IDFattura", "MerceOrdinata WHERE IDOrdinazione"}
                ' Each entry ends with its key column name, so adding "=@p0" gives, for ID 57,
                ' "DELETE FROM IvaOrdinazioni WHERE IDFattura=@p0" with 57 passed as the value.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", Qtotali)
            Next

            ' Table01 matches on CampoA3 as quoted text: ID 57 gives CampoA3='57'. The delete runs
            ' only when the count is above zero.
            MyStrSQL = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & Qtotali & "'"
            Dim comandarticolioniessenti As New MySqlCommand(MyStrSQL, objConnection)
            Dim readerarticolioniessenti As MySqlDataReader
            readerarticolioniessenti = comandarticolioniessenti.ExecuteReader
            readerarticolioniessenti.Read()
            Dim Av4Cont As Integer = readerarticolioniessenti(0)
            readerarticolioniessenti.Close()
            If Av4Cont > 0 Then
                MyStrSQL = "DELETE FROM Table01 WHERE CampoA3='" & Qtotali & "'"
                Dim myCommandA4 As New MySqlCommand(MyStrSQL, objConnection)
                Dim myReaderA4 As MySqlDataAdapter
                myReaderA4 = myCommandA4.ExecuteScalar()
            End If

            ' The connection is closed after the deletes and then opened again straight away for
            ' the log insert.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            'INSERIMENTO NEL LOG
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Scrivi As String
            Scrivi = Principale.TextBox6.Text

            ' Records who deleted which order in Operazioni, with the user taken from
            ' Principale.TextBox6.
            MyStrSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"

            Dim myCOmmandLOG As New MySqlCommand(MyStrSQL, objConnection)
            myCOmmandLOG.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
            ' The time is not zero-padded: three seconds past 9:05 is written as the formatted
            ' date followed by " 9:5:3".
            myCOmmandLOG.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Date.Now.Hour & ":" & Date.Now.Minute & ":" & Date.Now.Second)
            myCOmmandLOG.Parameters.AddWithValue("@Testo", "Eliminata l'ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            myCOmmandLOG.Parameters.AddWithValue("@Utente", Scrivi)
            Dim myReaderLOG As MySqlDataAdapter
            myReaderLOG = myCOmmandLOG.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The success message appears only after the log insert, so an error in the insert
            ' goes to PROC_ERR before it.
            MsgBox("Ordinazione eliminata")
        Else
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If

PROC_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If

    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Lets through only digits, backspace (8) and comma (44), so amounts take a decimal comma
        ' as in 12,50; a dot or a letter is discarded.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears only the exact "0,00" default so the user can type a value straight
        ' away; any other text is kept.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key rule as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same default-clearing rule as TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key rule as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same default-clearing rule as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Discarding keystrokes keeps the year to one of the listed items.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A real year enables and fills the month list, empties the order number and clears the
        ' loaded order. "Nessuna ordinazione emessa" disables the month, order and client combos.
        ' The "Selezionare un Anno." prompt does neither.
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have orders in the chosen year, or shows
    ''' "Nessuna ordinazione" and disables it when there are none.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo PROC_ERR
        Dim MyStrSQL As String
        Dim myCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCommand.Connection = objConnection
        Dim ifcount As Integer
        ' The distinct months are counted first, and the list query below is then read exactly
        ' that many times. With orders in months 3 and 7 the count is 2, so two items are added.
        MyStrSQL = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=@Anno) as T1"
        Dim myCommandCount As MySqlCommand
        myCommandCount = New MySqlCommand(MyStrSQL, objConnection)
        myCommandCount.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim myReaderCount As MySqlDataReader
        myReaderCount = myCommandCount.ExecuteReader
        myReaderCount.Read()
        ifcount = myReaderCount.Item(0)
        myReaderCount.Close()

        ' Items are cleared in both branches, so no months from a previously chosen year remain.
        ComboBox9.Items.Clear()

        If ifcount <> 0 Then
            MyStrSQL = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=@Anno) as T1"
            Dim myCommandCOntrollo As New MySqlCommand(MyStrSQL, objConnection)
            myCommandCOntrollo.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim RR As MySqlDataReader
            RR = myCommandCOntrollo.ExecuteReader
            Dim I As Int32
            For I = 0 To ifcount - 1
                RR.Read()
                ComboBox9.Items.Add(RR.Item(0))
            Next
            RR.Close()
            ' The text is a prompt and is not one of the items; the user still has to pick a
            ' month.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna ordinazione"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

PROC_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub
End Class
