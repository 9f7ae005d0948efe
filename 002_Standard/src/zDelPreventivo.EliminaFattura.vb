' Handles deletion in the quote form: single lines or the whole quote on screen, and a saved quote
' in the MySQL database. Deleting a line subtracts its amounts from the per-rate totals in
' DataGridView2 and the overall totals in DataGridView3, then controlloartiva recomputes ARTIVA
' from the lines that remain. Choosing a year in ComboBox1 fills the months in ComboBox9 through
' riempimesi and clears the screen; Button6 then removes the quote matching ComboBox7 and
' ComboBox1 from the tables keyed by its ID and logs the deletion in Operazioni. Database work
' goes through the shared objConnection, which is opened when needed and closed afterwards. Most
' methods trap errors with On Error, show the error number and append a line to Error.log in the
' program folder.
Imports System.IO 'IMPORTA LA LIBRERIA PER SCRIVERE FILE 
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' A right-click deletes the current line of DataGridView1 after confirmation and takes its
    ''' amounts off the totals grids so the three grids stay consistent. Any other button, an empty
    ''' grid or a "No" jumps to ChiudiWith, where Err.Number is 0, so the method just ends.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' Every failure below jumps to ChiudiWith. The same label is also the normal exit, so the
        ' handler tests Err.Number to tell the two cases apart.
        On Error GoTo ChiudiWith
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            ' The prompt shows cell 2 as the line's description. The Then branch is empty, so only
            ' "Yes" falls through to the deletion code.
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Else
                GoTo ChiudiWith
            End If
        Else
            GoTo ChiudiWith
        End If
        Dim xfila As Integer
        Dim aliquota As Integer
        Dim x As Integer = 0
        Dim miovalore As String
        ' Cell 6 holds the VAT rate as text and picks the DataGridView2 row: "Esente" gives row 0,
        ' "4" row 1, "10" row 2 and "20" row 3. Any other text, such as "0", leaves x at its start
        ' value of 0. If the cell is empty, ToString raises and control goes to the handler before
        ' any total has changed.
        miovalore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If miovalore = "Esente" Then
            x = 0
            aliquota = 0
        ElseIf miovalore = "4" Then
            x = 1
            aliquota = 4
        ElseIf miovalore = "10" Then
            x = 2
            aliquota = 10
        ElseIf miovalore = "20" Then
            x = 3
            aliquota = 20
        End If

        ' These subtractions read CurrentRow, so they must run before RemoveAt. Example: deleting
        ' a rate 10 row with 50,00 in cell 7 lowers DataGridView2 row 2, column 2 and
        ' DataGridView3 column 0 by 50,00 each.
        DataGridView2.Rows(x).Cells(0).Value = DataGridView2.Rows(x).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        ' Cell 5 has just been taken off column 0 of the same rate row. Cells 7 and 8 come off
        ' columns 2 and 3, and column 1 is never touched. The values are Objects, so VB converts
        ' them at run time, and a text total such as "0,00" is parsed with the current culture.
        DataGridView2.Rows(x).Cells(2).Value = DataGridView2.Rows(x).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        DataGridView2.Rows(x).Cells(3).Value = DataGridView2.Rows(x).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        ' Only cells 7 and 8 feed the overall totals in DataGridView3; cell 5 has no counterpart
        ' there.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        ' CurrentRow moves after this call, so nothing below may read the deleted line.
        DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
        ' When the last line goes, the totals are rewritten as the text "0,00" instead of keeping
        ' the result of the subtractions, and Button6 is disabled.
        If DataGridView1.Rows.Count = 0 Then
            For xfila = 0 To 3
                DataGridView2.Rows(xfila).Cells(0).Value = "0,00"
                DataGridView2.Rows(xfila).Cells(2).Value = "0,00"
                DataGridView2.Rows(xfila).Cells(3).Value = "0,00"
            Next
            DataGridView3.Rows(0).Cells(0).Value = "0,00"
            DataGridView3.Rows(0).Cells(1).Value = "0,00"
            Me.Button6.Enabled = False
        End If
        ' This runs after RemoveAt, so ARTIVA and the extra controls reflect only the lines that
        ' remain.
        controlloartiva()
ChiudiWith:
        ' Err.Number is non-zero only when a statement raised. The user sees the number, and one
        ' line is appended to Error.log with day/month/year and an unpadded hour:minute; for
        ' example, 9 h 7 min is written as 9:7.
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFilepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFilepath, _
                Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & _
                ":" & Date.Now.Minute & " - Error Number: " & _
                Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else
            'lascia cosi
        End If
    End Sub

    ''' <summary>
    ''' The loop stops at the first line whose cell 6 is "0" and sets ARTIVA to 1 with the extra
    ''' controls shown. If no line matches, ARTIVA ends as 0. With an empty grid ARTIVA and the
    ''' controls are reset as if no line had "0".
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        ' The loop below does not run on an empty grid, so this block is what resets the state in
        ' that case.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i = 0 To DataGridView1.RowCount - 1
            ' The cell's Object is compared with the string "0" through VB's run-time late
            ' binding.
            If (DataGridView1.Rows(i).Cells(6).Value = "0") Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ' Each non-matching line resets the same state. Reaching the end of the loop
                ' therefore leaves ARTIVA at 0, ComboBox6 enabled and the extra controls hidden.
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
    ''' Asks before wiping the whole document; only "Yes" reaches cancellafattura.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If
        cancellafattura()
    End Sub

    ''' <summary>
    ''' Clears every line and writes "0,00" into the same total cells that DataGridView1_MouseDown
    ''' subtracts from. It then empties TextBox23 and the fields handled by cancelladaticliente.
    ''' DataGridView2 needs at least four rows; if a row is missing, the code raises and control
    ''' lands in the handler.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo ChiudiWith
        DataGridView1.Rows.Clear()
        Dim xfila As Integer
        For xfila = 0 To 3
            DataGridView2.Rows(xfila).Cells(0).Value = "0,00"
            DataGridView2.Rows(xfila).Cells(2).Value = "0,00"
            DataGridView2.Rows(xfila).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
ChiudiWith:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFilepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFilepath, _
                Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & _
                ":" & Date.Now.Minute & " - Error Number: " & _
                Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else
            'lascia cosi
        End If
    End Sub


    ''' <summary>
    ''' Blanks ComboBox8 and eleven text boxes. It has no handler of its own, so a failure here is
    ''' caught by the On Error of the calling cancellafattura.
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
    ''' Discarding every keystroke limits ComboBox4 to its list items, so the value changes only
    ''' through a list selection.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 becomes usable only while Button3 and Button5 are both enabled; otherwise a new
    ''' selection disables it.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Me.Button3.Enabled = True And Me.Button5.Enabled = True Then
            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each click replaces the instance in PrintDialog1 with a new PrintDialog and shows it
    ''' modally.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Looks up ComboBox5's text in Materiale as a query parameter and reads the first matching
    ''' row. Column 1 goes to TextBox11 and column 5 to TextBox12; these are positions in SELECT *,
    ''' so they depend on the table's column order.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ChiudiWith
        ' objConnection is shared by the whole form; each method opens it if it is closed and
        ' closes it when done.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim myquery As String = ComboBox5.Text
        sql = "SELECT * FROM Materiale WHERE CodInterno=@codinterno"
        comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        comando.Parameters.AddWithValue("@codinterno", myquery)
        reader = comando.ExecuteReader
        ' If no row matches, Read returns False and reader(1) raises. The text boxes then keep
        ' their old values, and the handler closes the reader and the connection.
        reader.Read()
        TextBox11.Text = reader(1).ToString
        TextBox12.Text = reader(5).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ChiudiWith:
        If (Err.Number <> 0) Then
            ' reader is still Nothing if the failure came before ExecuteReader, hence the check.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFilepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFilepath, _
                Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & _
                ":" & Date.Now.Minute & " - Error Number: " & _
                Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else
            'lascia cosi
        End If
    End Sub

    ''' <summary>
    ''' The delete and the riempicombofatture call run only on "Yes". ComboBox7, ComboBox9 and
    ''' Button6 are disabled in either case.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If MsgBox("Eliminare il preventivo N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub

    ''' <summary>
    ''' Deletes the stored quote whose Numero and Anno match ComboBox7 and ComboBox1. It counts the
    ''' matches first, then reads the ID and removes rows keyed by that ID: ContenutoPreventivo
    ''' lines, the Preventivi row, three related tables through Principale.EseguiFatture and any
    ''' Table01 rows whose CampoA5 equals the ID. Finally it writes one row describing the deletion
    ''' into Operazioni.
    ''' </summary>
    Private Sub eliminafattura()
        On Error GoTo ChiudiWith
        Dim anno As Integer
        Dim mese As Integer
        Dim giorno As Integer
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim adapter As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim sql As String

        giorno = Date.Now.Date.Day
        mese = Date.Now.Date.Month
        anno = Date.Now.Date.Year
        Dim oCmd As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        oCmd.Connection = objConnection

        ' A zero count means there is no stored quote for this number and year; the else branch
        ' then shows a message and deletes nothing.
        sql = "SELECT count(*) FROM Preventivi WHERE Numero=@numero AND Anno=@anno"
        comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        reader = comando.ExecuteReader
        reader.Read()
        Dim conta As Object
        conta = reader(0)
        reader.Close()
        Dim IDpreventivo As Integer
        ' conta holds the server's count as an Object, and the comparison with 0 is done by late
        ' binding.
        If conta > 0 Then
            '*************************PREVENTIVO
            sql = "SELECT ID FROM Preventivi WHERE Numero=@numero AND Anno=@anno"
            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            comando.Parameters.AddWithValue("@numero", ComboBox7.Text)
            comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
            reader = comando.ExecuteReader
            ' If several rows share the same Numero and Anno, only the first ID returned is used,
            ' and only that quote is removed.
            reader.Read()
            IDpreventivo = reader(0)
            reader.Close()
            '**************************
            sql = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & IDpreventivo & ""
            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            adapter = comando.ExecuteScalar
            sql = "DELETE FROM Preventivi WHERE ID=" & IDpreventivo & ""
            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            adapter = comando.ExecuteScalar
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClientePreventivo WHERE Fattura", "IntestazionePreventivi WHERE Fattura", "IvaPreventivi WHERE IDFattura"}
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", IDpreventivo)
            Next
            ' CampoA5 is compared as text, so the ID is wrapped in quotes. The DELETE below runs
            ' only when this count finds at least one row.
            sql = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & IDpreventivo & "'"
            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            reader = comando.ExecuteReader
            reader.Read()
            Dim controllo As Integer
            controllo = reader(0)
            reader.Close()
            If controllo > 0 Then
                sql = "DELETE FROM Table01 WHERE CampoA5='" & IDpreventivo & "'"
                comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
                adapter = comando.ExecuteScalar
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim MyNewVar As String
            ' The user name recorded with the operation is read from TextBox6 on Principale.
            MyNewVar = Principale.TextBox6.Text
            sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            comando.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
            ' Hour, minute and second are appended after the date text from DataMySql without
            ' padding, so 9 h 5 min 3 s becomes 9:5:3.
            comando.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            ' ComboBox7.Text is still set here; it is blanked only after the log row is written.
            comando.Parameters.AddWithValue("@testo", "Eliminata il preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            comando.Parameters.AddWithValue("@utente", MyNewVar)
            adapter = comando.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Preventivo eliminato")
        Else
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Runs after either branch, so the number box is emptied whether or not anything was
        ' deleted; an error skips it.
        Me.ComboBox7.Text = ""
ChiudiWith:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFilepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFilepath, _
                Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & _
                ":" & Date.Now.Minute & " - Error Number: " & _
                Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else
            'lascia cosi
        End If
    End Sub


    ''' <summary>
    ''' Lets through digits, backspace (code 8) and the comma (code 44) used as the decimal
    ''' separator, and swallows every other key. TextBox16 and TextBox17 use the same filter.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking a box that still shows the default "0,00" empties it so a new amount can be
        ' typed; any other text is kept.
        If Me.TextBox15.Text = "0,00" Then
            Me.TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If Me.TextBox16.Text = "0,00" Then
            Me.TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If Me.TextBox17.Text = "0,00" Then
            Me.TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Typing is blocked, so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A real year fills the month list, blanks and disables the number box and clears the document
    ''' on screen. riempimesi runs after ComboBox9 is enabled and can disable it again when the year
    ''' has no months. The prompt "Selezionare un Anno." matches neither branch and changes nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessun preventivo emesso" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessun preventivo emesso" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Fills ComboBox9 with the distinct Mese values stored for the year in ComboBox1. A first
    ''' query counts them and a second reads exactly that many rows. For example, a year whose
    ''' quotes fall in months 3 and 7 gives a count of 2, adds two items and then shows
    ''' "Selezionare". With no months, the box shows a message and is disabled.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo ChiudiWith
        Dim comando As MySql.Data.MySqlClient.MySqlCommand
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        Dim sql As String
        Dim cmdf1 As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdf1.Connection = objConnection
        sql = "SELECT count(*) FROM " & _
                         "(SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@anno" & _
                         ") as T1"
        comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
        reader = comando.ExecuteReader
        reader.Read()
        Dim conta As Integer
        conta = reader(0)
        reader.Close()
        Dim intx As Integer
        ' The old months are cleared before the count is checked, so a year with no quotes leaves
        ' an empty list.
        ComboBox9.Items.Clear()
        If conta <> 0 Then
            sql = "SELECT Mese FROM " & _
                         "(SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@anno" & _
                         ") as T1"
            comando = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
            comando.Parameters.AddWithValue("@anno", ComboBox1.Text)
            reader = comando.ExecuteReader
            ' The loop relies on the first count. If the second query returns fewer rows,
            ' reader(0) raises after a failed Read, and the handler closes the reader and the
            ' connection. The query has no ORDER BY, so months appear in the order the server
            ' returns them.
            For intx = 0 To conta - 1
                reader.Read()
                Me.ComboBox9.Items.Add(reader(0))
            Next
            reader.Close()
            Me.ComboBox9.Text = "Selezionare"
            Me.ComboBox9.Enabled = True
        Else
            Me.ComboBox9.Text = "Nessuna preventivo"
            Me.ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ChiudiWith:
        If (Err.Number <> 0) Then
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFilepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFilepath, _
                Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & _
                ":" & Date.Now.Minute & " - Error Number: " & _
                Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Else
            'lascia cosi
        End If

    End Sub

End Class
