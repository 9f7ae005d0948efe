' Builds an order on a form. A material code picked in ComboBox5 is looked up in the Materiale
' table to fill in the description and price. inserisciriga turns the entry fields into a new last
' line of DataGridView1 with its gross amount, discount and VAT-inclusive total. aggiornatotali
' then adds that last line to the per-rate totals in DataGridView2 and the grand totals in
' DataGridView3. These totals only grow, so they stay right only if aggiornatotali runs once after
' each successful insertion and cancellafattura resets them whenever the lines are cleared.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' inserisciriga sets this when it fails and removes its row. aggiornatotali then clears it and
    ''' skips, because the last row would be an earlier line that was already counted.
    ''' </summary>
    Private rigaerrata As Boolean = False

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the running totals, so it must run after that row
    ''' has been filled.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo gestioneerrori
        If rigaerrata Then
            rigaerrata = False
            Exit Sub
        End If
        Dim LPIVA As Integer = 0
        Dim iva As Integer = 0
        ' The rate picks the DataGridView2 row: Esente→0, 4→1, 10→2, 20→3. Any other text leaves
        ' iva at 0, so the amounts land in the exempt row.
        Select Case ComboBox3.Text
            Case "Esente"
                iva = 0
                LPIVA = 0
            Case "4"
                iva = 1
                LPIVA = 4
            Case "10"
                iva = 2
                LPIVA = 10
            Case "20"
                iva = 3
                LPIVA = 20
        End Select
        ' Cells 5, 7 and 8 of the new line (gross, discount, total with VAT) are added to columns
        ' 0, 2 and 3 of its rate row.
        DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(iva).Cells(2).Value = DataGridView2.Rows(iva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' The single DataGridView3 row collects discount and total across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        Exit Sub
' The user sees the error number, and the date, hour:minute, number, Err.Erl and description are
' appended to Error.log in the startup folder.
gestioneerrori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filewrite As String
            filewrite = Application.StartupPath & "\Error.log"
            File.AppendAllText(filewrite, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                               " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                               " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
    End Sub
    ''' <summary>
    ''' Copies the entry fields into a new row of DataGridView1 and computes its amounts;
    ''' aggiornatotali relies on this row being the last one.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo gestioneerrori
        Dim virgola
        rigaerrata = False
        ' The row is added before its cells are filled. If a later step fails, the partly filled
        ' row is removed again.
        DataGridView1.Rows.Add(1)
        ' A price with exactly one comma is kept as typed; otherwise ",00" is appended, so "12"
        ' becomes "12,00", "12,5" stays as it is, and "1,2,3" becomes "1,2,3,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & virgola
        ' An exempt line gets rate 0, sets ARTIVA to 1 and disables ComboBox6. For any ComboBox3
        ' text other than the four listed values, cell 6 is left empty.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        ' Multiplying by 1 forces TextBox14 to a number, so an empty or non-numeric discount
        ' raises an error and the handler removes the row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & virgola
        ' Example: quantity 2 and price "10,00" give 20; a discount of 5 leaves n = 15; at rate 20
        ' the total is 15 + 15*20/100 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim n As Double
        n = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = n + (n * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))
        Exit Sub
gestioneerrori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filewrite As String
            filewrite = Application.StartupPath & "\Error.log"
            File.AppendAllText(filewrite, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                               " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                               " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            ' Removing the half-filled row and setting the flag stop the next aggiornatotali call
            ' from adding the previous line a second time.
            rigaerrata = True
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
    End Sub
    ''' <summary>
    ''' Clears the line entry fields for the next line; the material code in ComboBox5 is kept.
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
    ''' The first row whose rate cell equals "0" sets ARTIVA to 1, shows ComboBox6 disabled together
    ''' with TextBox13 and both labels, and ends the loop. If no row matches, the last row visited
    ''' leaves ARTIVA at 0 with those controls hidden; with no rows nothing changes.
    ''' </summary>
    Private Sub controlloartiva()
        For i = 0 To DataGridView1.RowCount - 1
            '========= CONTROLLO ARTIVA
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Resets the four rate rows and the grand totals together with the lines, since aggiornatotali
    ''' only adds and old sums would otherwise carry into the next order. It also clears TextBox23
    ''' and the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo gestioneerrori
        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Exit Sub
gestioneerrori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filewrite As String
            filewrite = Application.StartupPath & "\Error.log"
            File.AppendAllText(filewrite, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                               " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                               " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
    End Sub
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled blocks typing, so the value changes only by picking from
        ' the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each click creates a new dialog in place of the previous instance.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills in the description and price of the material whose internal code was picked.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo gestioneerrori
        Dim sSQL As String
        Dim codice As String
        Dim rs1 As MySqlDataReader
        '             ======== Apertura connessione ========
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        codice = ComboBox5.Text
        ' The query is parameterized on CodInterno. Columns 1 and 5 are read by position from
        ' SELECT *, so they depend on the column order of Materiale.
        sSQL = "SELECT * FROM Materiale WHERE CodInterno=@codice"
        Dim command1 As New MySqlCommand(sSQL, objConnection)
        command1.Parameters.AddWithValue("@codice", codice)
        rs1 = command1.ExecuteReader
        ' Only the first matching row is read. If none matches, reading rs1(1) raises an error
        ' that the handler logs.
        rs1.Read()
        TextBox11.Text = rs1(1).ToString
        TextBox12.Text = rs1(5).ToString
        rs1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
gestioneerrori:
        ' The reader and the connection are closed before logging, so neither stays open after a
        ' failure.
        If Not rs1 Is Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filewrite As String
            filewrite = Application.StartupPath & "\Error.log"
            File.AppendAllText(filewrite, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                               " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                               " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If
    End Sub

    ''' <summary>
    ''' The confirmation is shown once emettifattura returns.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub
End Class
