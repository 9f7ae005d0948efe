' Builds DDT item rows in DataGridView1 from the input controls, with per-rate subtotals in the
' four rows of DataGridView2 and grand totals in DataGridView3. Removing a row subtracts its
' amounts from those summaries, and clearing resets them to "0,00". controlloartiva re-derives
' ARTIVA and the visibility of the exempt-only controls from the rows. Deleting a whole document
' finds its ID by number, year and numbering, deletes its related records and the DDT row, then
' logs to Operazioni. Database work shares objConnection, opened when closed and closed
' afterwards, and errors go to an On Error handler that shows a message and appends to Error.log.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button

    ''' <summary>
    ''' Untyped flag: 1 once a rate-0 row is present, 0 when controlloartiva finds only taxed rows.
    ''' </summary>
    Dim ARTIVA

    ''' <summary>
    ''' Appends one row to DataGridView1 from the input controls and computes its amounts, without
    ''' touching the summary grids.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errore
        DataGridView1.Rows.Add(1)
        Dim Confronto, Confronto1
        ' Split gives two parts only when there is exactly one comma, so "12,5" is kept as is
        ' while "12" becomes "12,00"; text with two commas also gets ",00" appended.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            Confronto = ""
        Else
            Confronto = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & Confronto
        ' An exempt row stores rate 0 in cell 6, sets ARTIVA and locks ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        ' Cell 6 is set only for these four texts; any other ComboBox3 text leaves it empty.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            Confronto1 = ""
        Else
            Confronto1 = ",00"
        End If
        ' Multiplying by 1 converts TextBox14 to a number before ",00" is appended, e.g. "3"
        ' becomes "3,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & Confronto1
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim X As Double
        X = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Worked example: cell 1 is 2 and cell 4 is "10,50", so cell 5 is 21; with cell 7 "1,00",
        ' X is 20; at rate 10 the result is 20 + 2 = 22, rounded to two decimals with midpoints
        ' going away from zero.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((X + (X * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))), 2, MidpointRounding.AwayFromZero)

' Reached both after normal completion and on error; Err.Number is 0 in the first case, so nothing
' is shown.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month, hour and minute are written without padding, so 9:05 appears as "9:5".
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' A confirmed right-click deletes the current row and takes its amounts off the summary grids.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errore
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim RigaR As Integer = 0
                Dim Aliquota As Integer
                ' Maps the row's rate text to its summary row in DataGridView2: "Esente" 0, "4" 1,
                ' "10" 2, "20" 3; RigaR stays 0 for any other text.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        RigaR = 0
                        Aliquota = 0
                    Case "4"
                        RigaR = 1
                        Aliquota = 4
                    Case "10"
                        RigaR = 2
                        Aliquota = 10
                    Case "20"
                        RigaR = 3
                        Aliquota = 20
                End Select
                ' Totals are reduced before RemoveAt because the amounts are read from the current
                ' row. Cell 5 comes off summary column 0, cell 7 off column 2 and cell 8 off
                ' column 3, and cells 7 and 8 also come off the grand totals in DataGridView3.
                DataGridView2.Rows(RigaR).Cells(0).Value = DataGridView2.Rows(RigaR).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(RigaR).Cells(2).Value = DataGridView2.Rows(RigaR).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(RigaR).Cells(3).Value = DataGridView2.Rows(RigaR).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With no rows left, all summaries are reset to "0,00" instead of relying on the
                ' subtractions reaching zero, and deleting the document is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For X As Integer = 0 To 3
                        DataGridView2.Rows(X).Cells(0).Value = "0,00"
                        DataGridView2.Rows(X).Cells(2).Value = "0,00"
                        DataGridView2.Rows(X).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If
        ' Runs on every mouse down, including left clicks and declined prompts, so the exempt
        ' controls always reflect the remaining rows.
        controlloartiva()

errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The first row whose rate cell equals "0" sets ARTIVA to 1, shows the exempt controls and
    ''' exits; each other row sets the hidden state, so the final state depends only on whether any
    ''' row is exempt. With no rows the loop does not run and the state is left as it was.
    ''' </summary>
    Private Sub controlloartiva()
        For X As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(X).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ' ComboBox6 stays visible but disabled while an exempt row exists.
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
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then cancellafattura()
    End Sub

    ''' <summary>
    ''' Clears the rows, zeroes all four rate rows and the grand totals, then empties the customer
    ''' fields.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        For X As Integer = 0 To 3
            DataGridView2.Rows(X).Cells(0).Value = "0,00"
            DataGridView2.Rows(X).Cells(2).Value = "0,00"
            DataGridView2.Rows(X).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
    End Sub

    Private Sub cancelladaticliente()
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

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discards every typed key so the value changes only by picking from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Deleting is allowed only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A fresh dialog replaces PrintDialog1 on each click.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errore
        ' Opens the shared connection only when closed, so an already open one is reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim per As String = ComboBox5.Text
        ' Single quotes are doubled because the code is concatenated into the SQL string.
        per = per.Replace("'", "''")
        Dim sSQL As String
        sSQL = "SELECT * FROM Materiale WHERE CodInterno='" & per & "'"
        Dim Command = New OleDbCommand(sSQL, objConnection)
        Dim Reader = Command.ExecuteReader
        ' Only the first matching row is used: column 1 fills TextBox11 and column 3 fills
        ' TextBox12. With no match, reading Item raises an error that goes to the handler.
        Reader.Read()
        TextBox11.Text = Reader.Item(1).ToString
        TextBox12.Text = Reader.Item(3).ToString
        Reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Both calls sit in the single-line If, so the document list is refilled only after a
        ' confirmed delete.
        If MsgBox("Eliminare il DDT N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then eliminafattura() : riempicombofatture()
        ' These are disabled whether or not the user confirmed.
        ComboBox7.Enabled = False
        Button6.Enabled = False
    End Sub

    Private Sub eliminafattura()
        On Error GoTo errore
        Dim ComandoBase As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ComandoBase.Connection = objConnection
        Dim DataCorrente As DateTime = DateTime.Now.Date
        Dim Giorno, Mese, Anno As Integer
        Giorno = DataCorrente.Day : Mese = DataCorrente.Month : Anno = DataCorrente.Year
        Dim sSQL As String
        ' OleDb binds "?" placeholders by position, so the three parameters must be added in this
        ' order; their names are ignored.
        sSQL = "SELECT count(*) FROM DDT WHERE Numero=? AND Anno=? AND Numerazione=?"
        Dim Command = New OleDbCommand(sSQL, objConnection)
        Command.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        Command.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        Command.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim Reader = Command.ExecuteReader
        Reader.Read()
        Dim risultato As Object = Reader.Item(0)
        Reader.Close()
        ' A zero count means no DDT matches this number, year and numbering, so nothing is
        ' deleted.
        If risultato > 0 Then
            Dim IdDDT As Integer
            ' If several DDT rows match, only the first ID read is used for every delete below.
            sSQL = "SELECT ID FROM DDT WHERE Numero=? AND Anno=? AND Numerazione=?"
            Dim Command1 = New OleDbCommand(sSQL, objConnection)
            Command1.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
            Command1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
            Command1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
            Dim Reader1 = Command1.ExecuteReader
            Reader1.Read()
            IdDDT = Reader1.Item(0)
            Reader1.Close()
            ' IdDDT is an Integer, so concatenating it adds only digits to the SQL.
            sSQL = "DELETE FROM ContenutoDDT WHERE Fattura=" & IdDDT & ""
            Dim Command2 = New OleDbCommand(sSQL, objConnection)
            Dim Reader2 As OleDbDataAdapter = Command2.ExecuteScalar()
            sSQL = "DELETE FROM DDT WHERE ID=" & IdDDT & ""
            Dim Command3 = New OleDbCommand(sSQL, objConnection)
            Dim Reader3 As OleDbDataAdapter = Command3.ExecuteScalar()
            ' The document's client and header go with it.
            For Each tabella As String In {"ClienteDDT WHERE Fattura", "IntestazioneDDT WHERE Fattura"}
                ' Each table string ends with its key column, so appending "=@p0" forms the WHERE
                ' condition, with the ID passed as the value.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", IdDDT)
            Next
            Dim NumRighe As Integer
            ' CampoA1 is compared with the ID as quoted text; the delete runs only when the count
            ' finds rows.
            sSQL = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & IdDDT & "'"
            Dim Command4 = New OleDbCommand(sSQL, objConnection)
            Dim Reader4 = Command4.ExecuteReader
            Reader4.Read()
            NumRighe = Reader4.Item(0)
            Reader4.Close()
            If NumRighe > 0 Then
                sSQL = "DELETE FROM Table02 WHERE CampoA1='" & IdDDT & "'"
                Dim Command5 = New OleDbCommand(sSQL, objConnection)
                Dim Reader5 As OleDbDataAdapter = Command5.ExecuteScalar()
            End If
            ' The connection is closed and then reopened before writing the log entry.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim Utente As String = Principale.TextBox6.Text
            Utente = Utente.Replace("'", "''")
            ' Date, time and user are concatenated, with the user's quotes doubled; only the text
            ' is a parameter. The minute is unpadded, so 9:05 is stored as "9:5".
            sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & Utente & "');"
            Dim Command6 = New OleDbCommand(sSQL, objConnection)
            ' The log text names the deleted DDT number and its year as chosen in the combo boxes.
            Command6.Parameters.AddWithValue("@Testo", "Eliminato il DDT N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            Dim Reader6 As OleDbDataAdapter = Command6.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("DDT eliminato")
        Else
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
