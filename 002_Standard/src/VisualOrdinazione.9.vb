' Part of the VisualOrdinazione form that builds an order from line items and keeps its totals.
' Selecting an article in ComboBox5 reads that article from the Materiale table through the shared
' objConnection and fills the entry fields. inserisciriga then turns those fields into a new last
' row of DataGridView1, and aggiornatotali adds that row into one of four per-rate rows of
' DataGridView2 and into the single totals row of DataGridView3. cancellariga clears the entry
' fields, and cancellafattura resets the lines, the totals and the customer fields together. The
' ARTIVA field and ComboBox6 record whether an exempt line is present.
Imports System.IO
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the amounts of the last DataGridView1 row into the running totals, so it must run only
    ''' after inserisciriga has added and filled that row; calling it twice double-counts the row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo gestioneerrore
        ' Both stay 0 when ComboBox3 holds none of the listed texts, so such a row is added into
        ' bucket 0, the "Esente" row.
        Dim indiceivadellariga, iva As Integer
        ' Maps the rate text to a fixed DataGridView2 row: "Esente" to row 0, "4" to row 1, "10"
        ' to row 2, "20" to row 3; the iva value is set but not read below.
        Select Case ComboBox3.Text
            Case "Esente"
                indiceivadellariga = 0
                iva = 0
            Case "4"
                indiceivadellariga = 1
                iva = 4
            Case "10"
                indiceivadellariga = 2
                iva = 10
            Case "20"
                indiceivadellariga = 3
                iva = 20
        End Select

        ' Columns 0, 2 and 3 of the rate row accumulate row cells 5, 7 and 8 respectively.
        DataGridView2.Rows(indiceivadellariga).Cells(0).Value = (DataGridView2.Rows(indiceivadellariga).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Here the * 1 binds only to the row cell, turning it into a number before the addition,
        ' so a text value such as "0,00" left by cancellafattura is added numerically rather than
        ' concatenated.
        DataGridView2.Rows(indiceivadellariga).Cells(2).Value = DataGridView2.Rows(indiceivadellariga).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(indiceivadellariga).Cells(3).Value = (DataGridView2.Rows(indiceivadellariga).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 holds totals across all rates: column 0 sums cell 7 and column 1
        ' sums cell 8.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the application folder, with day/month/year,
            ' hour:minute, error number, Err.Erl and description; the same block appears in each
            ' handler in this class.
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Appends one row to DataGridView1 from the entry controls and computes its derived cells 5
    ''' and 8 from the values it has just written.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo gestioneerrore
        Dim ivaarticolo, prezzonettoarticolo As Object
        Dim totaleimponibilerigaart As Double
        DataGridView1.Rows.Add(1)
        ' A value with exactly one comma keeps its decimals; any other value gets ",00" appended,
        ' so "12" becomes "12,00" and "12,5" stays as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ivaarticolo = ""
        Else
            ivaarticolo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & ivaarticolo
        ' An exempt line stores the integer 0 as its rate and sets ARTIVA to 1; controlloartiva
        ' later finds this row by that 0.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        End If
        ' Any other ComboBox3 text leaves cell 6 unset.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            prezzonettoarticolo = ""
        Else
            prezzonettoarticolo = ",00"
        End If
        ' Multiplication binds tighter than &, so TextBox14 is converted to a Decimal first and
        ' the suffix is then appended as text; "3" is stored as "3,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1D * TextBox14.Text & prezzonettoarticolo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        totaleimponibilerigaart = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Cell 8 is (cell 5 - cell 7) plus that amount times the cell 6 percentage. For example
        ' cell 1 = 2 and cell 4 = "10,00" give cell 5 = 20; with cell 7 = "3,00" and rate 10 the
        ' line is 17 + 1,7 = 18,7.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totaleimponibilerigaart + (totaleimponibilerigaart * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the line-entry controls after a row is taken; ComboBox5 and TextBox13 keep their
    ''' values.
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
    ''' Sets ARTIVA and the visibility of ComboBox6, TextBox13 and the two labels from the rows. The
    ''' first row with rate 0 selects the exempt layout and stops; if no row has rate 0, the last
    ''' row processed leaves the normal layout. With no rows nothing changes.
    ''' </summary>
    Private Sub controlloartiva()

        For i As Integer = 0 To DataGridView1.RowCount - 1

            ' The late-bound comparison treats the integer 0 written by inserisciriga as equal to
            ' "0".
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Resets the whole order: removes every line, sets every total cell back to "0,00", clears
    ''' TextBox23 and then the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo gestioneerrore

        DataGridView1.Rows.Clear()

        ' Expects DataGridView2 to have at least the four rate rows that aggiornatotali indexes (0
        ' to 3).
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""

        cancelladaticliente()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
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

    ''' <summary>
    ''' Swallows every keystroke, so ComboBox4 can only change through list selection.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when both Button3 and Button5 are enabled at the moment ComboBox4
    ''' changes.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintDialog1 = New System.Windows.Forms.PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub


    ''' <summary>
    ''' Loads the selected article's fields from the database; the connection is closed on exit even
    ''' if it was already open on entry.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo gestioneerrore
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim articolo As String
        articolo = ComboBox5.Text
        ' OleDb parameters are bound by position, so the "?" name below has no effect; only the
        ' order of AddWithValue calls matters.
        sql = "SELECT * FROM Materiale WHERE CodInterno=?"
        cmd = New OleDbCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("?", articolo)
        reader = cmd.ExecuteReader
        reader.Read()
        ' Columns are read by ordinal from SELECT *, so these depend on the Materiale column
        ' order. If no row matches, Read returns False and this read raises an error that goes to
        ' the handler.
        TextBox11.Text = reader(1).ToString
        TextBox12.Text = reader(5).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
gestioneerrore:
        ' Closes the reader and connection before reporting, so a failed lookup leaves neither
        ' open.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then
            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Button6 is enabled or disabled by ComboBox4_SelectedIndexChanged; the message is shown after
    ''' emettifattura returns.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub
End Class
