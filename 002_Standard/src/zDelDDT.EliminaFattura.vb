' Manages a delivery document (DDT) in a Windows form and deletes it from the MySQL database. Item
' lines live in DataGridView1, and each line's taxable amount, discount and total are kept in
' columns 5, 7 and 8. Per-VAT totals are kept in DataGridView2, rows 0 to 3, and overall totals in
' DataGridView3 row 0. Adding and removing lines keeps those totals and the ARTIVA flag in step.
' Button6 deletes the chosen DDT and its dependent rows, then writes an entry to Operazioni. Each
' database method opens the shared objConnection if it is closed and closes it when done.
Imports MySql
Imports MySql.Data.MySqlClient.MySqlConnection
Imports MySql.Data.MySqlClient.MySqlCommand
Imports MySql.Data.MySqlClient.MySqlDataReader
Imports MySql.Data.MySqlClient.MySqlDataAdapter
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports Microsoft.Office
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System

Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 while at least one line is VAT-exempt and to 0 otherwise; inserisciriga and
    ''' controlloartiva write it, and ComboBox6 is enabled or disabled alongside it.
    ''' </summary>
    Private ARTIVA As Object

    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Appends one line built from the entry fields and computes its amount columns; cell 5 must be
    ''' filled before cell 8, because cell 8 is derived from it.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errore
        DataGridView1.Rows.Add(1)
        Dim p As Object
        ' Splitting on the comma yields two parts only when the price already has exactly one
        ' decimal comma; "12" gives UBound 0, so ",00" is appended to make "12,00", while "12,5"
        ' is kept as is.
        If UBound(Split(TextBox12.Text, ",", , CompareMethod.Binary)) = 1 Then p = "" Else p = ",00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & p
        ' An exempt line stores rate 0 rather than the word "Esente", and that 0 is what
        ' controlloartiva later looks for.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",", , CompareMethod.Binary)) = 1 Then p = "" Else p = ",00"
        ' Because & binds looser than *, the discount text is first converted to a number through
        ' multiplication and only then suffixed.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & p
        ' Taxable amount is quantity times unit price, for example 3 × 12,00 = 36.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim str As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Total is (taxable − discount) plus VAT at the line's rate, rounded half away from zero
        ' to 2 decimals; with 36, discount 1 and rate 10 this gives 35 + 3,5 = 38,50.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((str + (str * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))), 2, MidpointRounding.AwayFromZero)
' Normal completion also falls through to this label, but then Err.Number is 0 and nothing is
' reported.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clears only the line entry fields; ComboBox5 and the grid are left untouched.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' Right-click removes the current line after confirmation and subtracts its amounts from the
    ''' per-rate and overall totals before the row is removed, since its cells are read first.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errore
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            Dim delete As Object
            delete = MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo)
            If delete = vbYes Then
                Dim t, riga As Integer
                ' t starts at 0, and exempt lines are stored as 0, which matches none of the
                ' cases. That initial value is what routes their amounts to DataGridView2 row 0.
                t = 0
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        t = 0
                        riga = 0
                    Case "4"
                        t = 1
                        riga = 4
                    Case "10"
                        t = 2
                        riga = 10
                    Case "20"
                        t = 3
                        riga = 20
                End Select
                ' DataGridView2 row t holds the rate's taxable sum in column 0, discount in column
                ' 2 and total in column 3; column 1 is not touched here.
                DataGridView2.Rows(t).Cells(0).Value = DataGridView2.Rows(t).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(t).Cells(2).Value = DataGridView2.Rows(t).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(t).Cells(3).Value = DataGridView2.Rows(t).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last line is gone, every total is rewritten as "0,00" so that no
                ' rounding residue from the repeated subtractions remains, and deletion of the
                ' document is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim i As Integer
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If
        ' Runs on every mouse-down, not only after a deletion, so the exempt-related controls
        ' always reflect the current lines.
        controlloartiva()
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    ''' <summary>
    ''' Shows the exempt-related controls and sets ARTIVA to 1 as soon as any line has rate "0".
    ''' Each non-exempt line visited before that hides them and sets 0. With an empty grid the loop
    ''' does not run and the previous state stays.
    ''' </summary>
    Private Sub controlloartiva()
        Dim r As Integer
        For r = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(r).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        ' Only the Yes answer clears the document; No leaves everything as it was.
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = vbYes Then cancellafattura()
    End Sub

    ''' <summary>
    ''' Resets the whole form to an empty document: lines, the four rate rows and the overall
    ''' totals, TextBox23, and the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim i As Integer
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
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

    ''' <summary>
    ''' Marking every key press as handled stops typing, so ComboBox4 changes only by picking from
    ''' its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Deletion becomes available only when both Button3 and Button5 are already enabled.
        If (Button3.Enabled = True And Button5.Enabled = True) Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' A new PrintDialog is created on each click, so no settings carry over from the previous
        ' use.
        Me.PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Looks up the selected internal code in Materiale and copies column 1 into TextBox11 and
    ''' column 3, used as the unit price, into TextBox12. If no row matches, reading Item raises an
    ''' error that is handled at errore.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim data As String
        Dim querymaterie As String = ComboBox5.Text
        data = "SELECT * FROM Materiale WHERE CodInterno=@codinterno"
        Dim command As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(data, objConnection)
        command.Parameters.AddWithValue("@codinterno", querymaterie)
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader = command.ExecuteReader()
        reader.Read()
        TextBox11.Text = reader.Item(1).ToString
        TextBox12.Text = reader.Item(3).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        ' The confirmation names the document by the number in ComboBox7 and the year in
        ' ComboBox1, the same two values eliminafattura queries by. The list is refilled only
        ' after a confirmed deletion.
        If MsgBox("Eliminare il DDT N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = vbYes Then
            eliminafattura()
            riempicombofatture()
        End If
        ' Both controls are disabled whatever the answer, so another deletion needs a new
        ' selection first.
        ComboBox7.Enabled = False
        Button6.Enabled = False
    End Sub

    ''' <summary>
    ''' Deletes the DDT identified by number and year together with everything keyed on its ID, then
    ''' records the operation in Operazioni. If no DDT matches, only a warning is shown.
    ''' </summary>
    Private Sub eliminafattura()
        On Error GoTo errore
        Dim results, id As Integer
        Dim commands As New MySql.Data.MySqlClient.MySqlCommand
        Dim command As MySql.Data.MySqlClient.MySqlCommand
        Dim queries As String
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        commands.Connection = objConnection
        Dim giorno, mese, anno As Integer
        Dim data As Date = Date.Now.Date
        giorno = data.Day
        mese = data.Month
        anno = data.Year
        ' The count is checked first so that the ID query below is run only when a matching row
        ' exists.
        queries = "SELECT count(*) FROM DDT WHERE Numero=@numero AND Anno=@anno"
        command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
        command.Parameters.AddWithValue("@numero", ComboBox7.Text)
        command.Parameters.AddWithValue("@anno", ComboBox1.Text)
        reader = command.ExecuteReader
        reader.Read()
        results = reader.Item(0)
        reader.Close()
        If results > 0 Then
            queries = "SELECT ID FROM DDT WHERE Numero=@numero AND Anno=@anno"
            command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
            command.Parameters.AddWithValue("@numero", ComboBox7.Text)
            command.Parameters.AddWithValue("@anno", ComboBox1.Text)
            reader = command.ExecuteReader
            reader.Read()
            ' If several rows share number and year, only the first one read is deleted.
            id = reader.Item(0)
            reader.Close()
            ' Content lines are removed first, then the DDT row itself, then the client and header
            ' rows, all by the same id.
            queries = "DELETE FROM ContenutoDDT WHERE Fattura=" & id & ""
            command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
            results = command.ExecuteScalar()
            queries = "DELETE FROM DDT WHERE ID=" & id & ""
            command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
            results = command.ExecuteScalar()
            ' The document's client and header go with it.
            For Each tabella As String In {"ClienteDDT WHERE Fattura", "IntestazioneDDT WHERE Fattura"}
                ' The statement text carries the placeholder @p0, and id is passed along with it.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", id)
            Next
            ' Table02 links rows to the document through CampoA1 compared as text, and its delete
            ' runs only when the count finds at least one such row.
            queries = "SELECT count(CampoA2) FROM Table02 WHERE CampoA1='" & id & "'"
            command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
            reader = command.ExecuteReader
            reader.Read()
            results = reader.Item(0)
            reader.Close()
            If results > 0 Then
                queries = "DELETE FROM Table02 WHERE CampoA1='" & id & "'"
                command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
                results = command.ExecuteScalar()
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The connection is closed and immediately reopened before the log insert, so the
            ' insert runs on a freshly opened connection.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim queryop As String = Principale.TextBox6.Text
            queries = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@data,@ora,@testo,@utente);"
            command = New MySql.Data.MySqlClient.MySqlCommand(queries, objConnection)
            ' Data receives the date alone, and Ora receives the same date followed by H:M:S with
            ' no zero padding, for example "9:5:3".
            command.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
            command.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            ' The log text calls the document a Fattura and uses ComboBox7 for the number and
            ' ComboBox1 for the year; Utente is taken from Principale.TextBox6.
            command.Parameters.AddWithValue("@testo", "Eliminata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            command.Parameters.AddWithValue("@utente", queryop)
            reader = command.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("DDT eliminato")
        Else
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
errore:
        If Err.Number <> 0 Then
            ' Str puts a leading space before positive error numbers, unlike ToString in the other
            ' handlers.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub
End Class
