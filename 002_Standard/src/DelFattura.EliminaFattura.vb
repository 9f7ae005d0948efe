' Handles the invoice deletion form. Right-clicking an invoice row in DataGridView1 removes it and
' subtracts its amounts from the per-VAT-rate totals in DataGridView2 and the grand totals in
' DataGridView3, and controlloartiva then shows or hides the zero-rate controls. Button6 confirms
' the deletion, runs eliminafattura against the database through the shared objConnection, and
' then uploads and closes the form or refills the invoice list. eliminafattura tells Button6_Click
' whether it failed through the fatturaNonEliminata field. Each error handler shows a message and
' appends one line to Error.log in the application startup folder.
Imports System.Data.OleDb

Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The four VAT rates that column 6 of a row is matched against; FIVA1 to FIVA4 select rows 0
    ''' to 3 of DataGridView2.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    ''' <summary>
    ''' Set True only by the error handler of eliminafattura and read by Button6_Click to stop
    ''' before the upload and the refresh.
    ''' </summary>
    Dim fatturaNonEliminata As Boolean

    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo ErrorHandler
        Dim x As Integer
        Dim y As Integer
        Dim aliq As Integer
        ' Only a right click on a grid that has rows asks for confirmation. Any other mouse down
        ' still falls through to controlloartiva.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The first matching Case wins if two rates are equal. If the cell matches none of
                ' the four rates, x keeps its initial 0 and the first VAT row of DataGridView2 is
                ' adjusted.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        x = 0
                        aliq = FIVA1
                    Case CStr(FIVA2)
                        x = 1
                        aliq = FIVA2
                    Case CStr(FIVA3)
                        x = 2
                        aliq = FIVA3
                    Case CStr(FIVA4)
                        x = 3
                        aliq = FIVA4
                End Select

                ' Column 5 goes to VAT column 0, column 7 to column 2 and column 8 to column 3.
                ' Columns 7 and 8 are also taken from the grand totals in DataGridView3.
                DataGridView2.Rows(x).Cells(0).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(x).Cells(2).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(x).Cells(3).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' dataGRIDVIEW DEI TOTALI 19/02/2013
                DataGridView3.Rows(0).Cells(0).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value


                ' The row is removed only after the subtractions, because those read its cells
                ' through CurrentRow.Index. Removing it first would read the row that moves into
                ' that index.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row is gone, the totals are reset to the text "0,00" instead of
                ' being left as the result of the subtractions, and saving is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For y = 0 To 3
                        DataGridView2.Rows(y).Cells(0).Value = "0,00"
                        DataGridView2.Rows(y).Cells(2).Value = "0,00"
                        DataGridView2.Rows(y).Cells(3).Value = "0,00"

                    Next

                    'dataGRIDVIEW DEI TOTALI 19/02/2013
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    'disabilta bottone salva in eliminazioen prima pagina
                    Button6.Enabled = False

                End If
            End If
        End If
        ' This runs after every mouse down that gets this far, whether or not a row was deleted.
        ' The error path skips it.
        controlloartiva()
        Exit Sub

' The log line is day/month/year, " Ora:" hour:minute, then the error number, Erl, form name and
' description. Minutes are not zero-padded, so 9:05 is written as 9:5.
ErrorHandler:  ' Error-handling routine.

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
        Dim errore(17) As String
        errore(0) = DateTime.Now.Day.ToString
        errore(1) = "/"
        errore(2) = DateTime.Now.Month.ToString
        errore(3) = "/"
        errore(4) = DateTime.Now.Year.ToString
        errore(5) = " Ora:"
        errore(6) = DateTime.Now.Hour
        errore(7) = ":"
        errore(8) = DateTime.Now.Minute
        errore(9) = " - Error Number: "
        errore(10) = Err.Number
        errore(11) = " Line:"
        errore(12) = Err.Erl
        errore(13) = " in Form "
        errore(14) = Me.Name.ToString
        errore(15) = " - Descrizione Tecnica: "
        errore(16) = Err.Description
        errore(17) = vbNewLine
        IO.File.AppendAllText(path, String.Concat(errore))
        Exit Sub

    End Sub


   ''' <summary>
   ''' Scans the rows in order. The first row whose rate cell is "0" sets ARTIVA to 1, shows
   ''' ComboBox6 (disabled), TextBox13 and both labels, and returns at once. Each other row sets the
   ''' opposite state, so with no zero-rate row the last row decides. With an empty grid nothing
   ''' changes, and the previous state stays.
   ''' </summary>
   Private Sub controlloartiva()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Asks for confirmation before wiping every row and the client fields.
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid, resets the four VAT rows and the grand totals to "0,00", and blanks
    ''' TextBox23 and the client fields. ComboBox1_SelectedIndexChanged_1 also calls it, so choosing
    ''' a year wipes the displayed invoice.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo ErrorHandler
        Dim i As Integer
        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        'dataGRIDVIEW DEI TOTALI 19/02/2013
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Exit Sub
ErrorHandler:  ' Error-handling routine.

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
        Dim errore(17) As String
        errore(0) = DateTime.Now.Day.ToString
        errore(1) = "/"
        errore(2) = DateTime.Now.Month.ToString
        errore(3) = "/"
        errore(4) = DateTime.Now.Year.ToString
        errore(5) = " Ora:"
        errore(6) = DateTime.Now.Hour
        errore(7) = ":"
        errore(8) = DateTime.Now.Minute
        errore(9) = " - Error Number: "
        errore(10) = Err.Number
        errore(11) = " Line:"
        errore(12) = Err.Erl
        errore(13) = " in Form "
        errore(14) = Me.Name.ToString
        errore(15) = " - Descrizione Tecnica: "
        errore(16) = Err.Description
        errore(17) = vbNewLine
        IO.File.AppendAllText(path, String.Concat(errore))
        Exit Sub
    End Sub
    ''' <summary>
    ''' Blanks only the displayed client data. The enabled state of the controls is left as it is.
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
    ''' Swallows every keystroke, so a value can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Saving is allowed only while both Button3 and Button5 are enabled.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New System.Windows.Forms.PrintDialog
        PrintDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Looks up the material whose CodInterno equals the selected text and copies columns 1 and 5
    ''' into TextBox11 and TextBox12. These positions follow the column order of SELECT *.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrorHandler

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim sSQL As String
        Dim sql As String

        sql = ComboBox5.Text

        ' Doubling apostrophes keeps the code inside the SQL string literal, so L'A becomes
        ' 'L''A'.
        sql = sql.Replace("'", "''")

        sSQL = "SELECT * FROM Materiale WHERE CodInterno='" & sql & "'"

        objCommand = New OleDbCommand(sSQL, objConnection)
        objDataReader = objCommand.ExecuteReader()

        ' The result of Read is not checked. If no row matches, reading objDataReader(1) raises an
        ' error and control passes to the handler below.
        objDataReader.Read()

        TextBox11.Text = objDataReader(1).ToString
        TextBox12.Text = objDataReader(5).ToString

        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

ErrorHandler:  ' Error-handling routine.

        ' The reader and the connection are closed before the message, so the next method finds
        ' objConnection closed and opens it itself.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
        Dim errore(17) As String
        errore(0) = DateTime.Now.Day.ToString
        errore(1) = "/"
        errore(2) = DateTime.Now.Month.ToString
        errore(3) = "/"
        errore(4) = DateTime.Now.Year.ToString
        errore(5) = " Ora:"
        errore(6) = DateTime.Now.Hour
        errore(7) = ":"
        errore(8) = DateTime.Now.Minute
        errore(9) = " - Error Number: "
        errore(10) = Err.Number
        errore(11) = " Line:"
        errore(12) = Err.Erl
        errore(13) = " in Form "
        errore(14) = Me.Name.ToString
        errore(15) = " - Descrizione Tecnica: "
        errore(16) = Err.Description
        errore(17) = vbNewLine
        IO.File.AppendAllText(path, String.Concat(errore))
        Exit Sub

    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The prompt shows the invoice number from ComboBox7 and the year from ComboBox1, which
        ' are the same values eliminafattura uses to find the record.
        If (MsgBox("Eliminare la Fattura N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
            eliminafattura()
            ' A failed deletion returns here, so no upload or refresh happens and the selection
            ' controls stay enabled for another try.
            If fatturaNonEliminata Then Exit Sub
            ' The invoice is uploaded and the form closes only when Principale.TextBoxFOL is not
            ' 0. Online invoices are unlocked only if neither ModFattura nor InsFattura is open.
            If Principale.TextBoxFOL.Text <> 0 Then UpFatturaOnLine()
            If Principale.TextBoxFOL.Text <> 0 Then
                If ModFattura.Visible = False And InsFattura.Visible = False Then SbloccaFattureOnline()
                Me.Close()
                Exit Sub
            End If
            riempicombofatture()
        End If
        ' These controls are disabled after a successful local deletion and also when the user
        ' answers No.
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub

    Private Sub eliminafattura()
        ' The flag is reset before the handler is armed, so it describes this call only.
        fatturaNonEliminata = False
        On Error GoTo ErrorHandler

        Dim datacorrente As Date
        Dim giornoattuale As Integer
        Dim meseattuale As Integer
        Dim annoattuale As Integer
        Dim cadd As OleDbCommand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cadd.Connection = objConnection
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim sSQL As String
        Dim idfattura As Integer
        Dim conteggiofatture
        Dim objCommand3 As OleDbCommand
        Dim objDataReader3 As OleDbDataReader
        Dim objCommando As OleDbCommand
        Dim objDataReadero As OleDbDataReader
        Dim dataAdaptero As OleDbDataAdapter
        Dim objCommando2 As OleDbCommand
        Dim objDataReadero2 As OleDbDataReader
        Dim dataAdaptero2 As OleDbDataAdapter
        Dim conteggiofatture2 As Integer
        Dim objCommando3 As OleDbCommand
        Dim dataAdaptero3 As OleDbDataAdapter
        Dim sSQL2 As String
        Dim objCommand4 As OleDbCommand
        Dim dataAdapter4 As OleDbDataAdapter
        datacorrente = Date.Now.Date
        giornoattuale = datacorrente.Day
        meseattuale = datacorrente.Month
        annoattuale = datacorrente.Year


        ' OleDb binds "?" placeholders by position, so the parameters must be added in the order
        ' Numero, Anno, Numerazione. Number or year text that CInt cannot convert raises an error
        ' and goes to the handler.
        sSQL = "SELECT count(*) FROM Fatture WHERE Numero=? AND Anno=? AND Numerazione=?"

        objCommand = New OleDbCommand(sSQL, objConnection)
        objCommand.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand.Parameters.AddWithValue("?", ComboBox10.Text)
        objDataReader = objCommand.ExecuteReader()

        objDataReader.Read()

        conteggiofatture = objDataReader(0)

        objDataReader.Close()

        ' With no match, only a message is shown. The flag stays False and no error is raised, so
        ' Button6_Click still goes on with the upload and the refresh.
        If conteggiofatture > 0 Then

            sSQL = "SELECT ID FROM Fatture WHERE Numero=? AND Anno=? AND Numerazione=?"

            objCommand3 = New OleDbCommand(sSQL, objConnection)
            objCommand3.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
            objCommand3.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            objCommand3.Parameters.AddWithValue("?", ComboBox10.Text)
            objDataReader3 = objCommand3.ExecuteReader()

            objDataReader3.Read()

            ' If several rows match, only the first ID read is used.
            idfattura = objDataReader3(0)

            objDataReader3.Close()


            ' The invoice lines are deleted by the ID before the invoice row itself. The
            ' statements run one at a time with no transaction, so an error midway leaves the
            ' deletions already done.
            sSQL = "DELETE FROM ContenutoFattura WHERE Fattura=" & idfattura & ""
            objCommando = New OleDbCommand(sSQL, objConnection)
            ' ExecuteScalar is used here only to run the statement.
            dataAdaptero = objCommando.ExecuteScalar

            sSQL = "DELETE FROM Fatture WHERE ID=" & idfattura & ""
            objCommando2 = New OleDbCommand(sSQL, objConnection)
            dataAdaptero2 = objCommando2.ExecuteScalar
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClienteFattura WHERE Fattura", "IntestazioneFattura WHERE Fattura", "IvaFatture WHERE IDFattura", "Table03 WHERE Codice"}
                ' Each entry already ends with its key column, so for example the text becomes
                ' "DELETE FROM IvaFatture WHERE IDFattura=@p0", with idfattura passed as the
                ' value.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", idfattura)
            Next

            ' CampoA1 is compared as quoted text, so an ID of 42 becomes CampoA1='42'. The delete
            ' below runs only when the count is above zero.
            sSQL = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & idfattura & "'"
            objCommand4 = New OleDbCommand(sSQL, objConnection)
            objDataReadero2 = objCommand4.ExecuteReader()
            objDataReadero2.Read()
            conteggiofatture2 = objDataReadero2(0)
            objDataReadero2.Close()
            If conteggiofatture2 > 0 Then
                sSQL = "DELETE FROM Table01 WHERE CampoA1='" & idfattura & "'"
                objCommando3 = New OleDbCommand(sSQL, objConnection)
                dataAdaptero3 = objCommando3.ExecuteScalar
            End If

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            ' Utente comes from Principale.TextBox6. Its apostrophes are doubled because it is
            ' concatenated into the SQL.
            Dim Utente As String = Principale.TextBox6.Text

            Utente = Utente.Replace("'", "''")

            ' Data and Ora are written as literals built from the current time: the date in the
            ' current culture format and an unpadded hour:minute, such as '9:5'. Only Testo is
            ' passed as a parameter.
            sSQL2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & Utente & "');"

            objCommand4 = New OleDbCommand(sSQL2, objConnection)
            objCommand4.Parameters.AddWithValue("?", "Eliminata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            dataAdapter4 = objCommand4.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then objConnection.Close()


            ' The confirmation appears only after every delete and the log insert have succeeded.
            MsgBox("Fattura eliminata")

        Else

            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)


        End If

        Exit Sub

ErrorHandler:  ' Error-handling routine.

        ' Setting the flag makes Button6_Click stop after this handler returns.
        fatturaNonEliminata = True
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
        Dim errore(17) As String
        errore(0) = DateTime.Now.Day.ToString
        errore(1) = "/"
        errore(2) = DateTime.Now.Month.ToString
        errore(3) = "/"
        errore(4) = DateTime.Now.Year.ToString
        errore(5) = " Ora:"
        errore(6) = DateTime.Now.Hour
        errore(7) = ":"
        errore(8) = DateTime.Now.Minute
        errore(9) = " - Error Number: "
        errore(10) = Err.Number
        errore(11) = " Line:"
        errore(12) = Err.Erl
        errore(13) = " in Form "
        errore(14) = Me.Name.ToString
        errore(15) = " - Descrizione Tecnica: "
        errore(16) = Err.Description
        errore(17) = vbNewLine
        IO.File.AppendAllText(path, String.Concat(errore))
        Exit Sub

    End Sub


    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Accepts digits, backspace (code 8) and the decimal comma (code 44). Every other key is
        ' discarded.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the "0,00" placeholder when clicked so typing starts fresh. Any other value is
        ' kept.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key filter as TextBox15, which allows only digits, backspace and comma.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key filter as TextBox15, which allows only digits, backspace and comma.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub

    ''' <summary>
    ''' The year can only be picked from the list, so it always matches one of the known placeholder
    ''' texts or a real year.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Choosing a real year enables the month list, fills it, resets the invoice number and
        ' wipes the displayed invoice. "Nessuna fattura emessa" disables the month, number and
        ' client combos. "Selezionare un Anno." changes nothing.
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna fattura emessa" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
End Class
