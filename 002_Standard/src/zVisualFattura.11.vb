' Builds an invoice on a Windows form: each entered line is added to DataGridView1 with its
' computed amounts, and running totals are kept per VAT rate in DataGridView2 and for the whole
' invoice in DataGridView3. inserisciriga fills a new last row from the entry controls, and
' aggiornatotali must follow it because it reads that last row. ComboBox5 lookups fill entry
' fields from the Materiale table over the shared objConnection. ARTIVA is set to 1 when an exempt
' line exists, which also toggles the exemption controls. Errors are shown and appended to
' Error.log beside the executable.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals, so calling it twice for one row counts
    ''' that row twice. The DataGridView2 row is picked by rate: Esente 0, "4" 1, "10" 2, "20" 3.
    ''' Any other text leaves giustopos at 0, so the line goes into the exempt row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ERR_aggiornatotali

        Dim valiva As Integer
        Dim giustopos As Integer
        Dim valivatxt As String

        giustopos = 0
        valivatxt = ComboBox3.Text

        Select Case valivatxt
            Case Is = "Esente"
                giustopos = 0
                valiva = 0
            Case Is = "4"
                giustopos = 1
                valiva = 4
            Case Is = "10"
                giustopos = 2
                valiva = 10
            Case Is = "20"
                giustopos = 3
                valiva = 20
        End Select

        ' Per-rate row: cell 0 gathers line cell 5, cell 2 gathers cell 7 and cell 3 gathers cell
        ' 8.
        DataGridView2.Rows(giustopos).Cells(0).Value = ((DataGridView2.Rows(giustopos).Cells(0).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)) * (1)
        ' Cell 7 holds text built in inserisciriga. Multiplying it by 1 turns it into a number
        ' first, so + adds rather than joining two strings such as "0,00".
        DataGridView2.Rows(giustopos).Cells(2).Value = ((DataGridView2.Rows(giustopos).Cells(2).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * (1)))
        DataGridView2.Rows(giustopos).Cells(3).Value = ((DataGridView2.Rows(giustopos).Cells(3).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)) * (1)

        ' DataGridView3 row 0 holds invoice-wide sums: cell 0 of the cell 7 values, cell 1 of the
        ' cell 8 totals.
        DataGridView3.Rows(0).Cells(0).Value = ((DataGridView3.Rows(0).Cells(0).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * (1)))

        DataGridView3.Rows(0).Cells(1).Value = ((DataGridView3.Rows(0).Cells(1).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * (1))

' Success also falls through to this label; the Err.Number check keeps that path silent.
ERR_aggiornatotali:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrorLog As String
            fileErrorLog = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Example: TextBox10 2, TextBox12 "5" becomes "5,00", TextBox14 "1" becomes "1,00", rate 10.
    ''' Then cell 5 = 10, arr = 9 and cell 8 = 9 + 0,9 = 9,9.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ERR_inserisciriga
        Dim vtmp As Object
        Dim giustopos As Integer
        Dim arr As Double

        DataGridView1.Rows.Add(1)

        ' Exactly one comma means the text already has a decimal part; otherwise ",00" is
        ' appended, so "5" becomes "5,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            vtmp = ""
        Else
            vtmp = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & vtmp

        ' Exempt lines store rate 0 and set ARTIVA, which matches the test in controlloartiva.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' Rate text other than these four leaves cell 6 empty.
        If (ComboBox3.Text = "4") Or (ComboBox3.Text = "10") Or (ComboBox3.Text = "20") Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            vtmp = ""
        Else
            vtmp = ",00"
        End If
        ' * binds tighter than &, so TextBox14 is converted to a number first and the suffix is
        ' then joined to its text form: "3" gives "3,00". Empty text fails the conversion and
        ' sends control to the handler.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & vtmp
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        arr = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Cell 8 = (cell 5 − cell 7) × (1 + rate / 100).
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = arr + (arr * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))


ERR_inserisciriga:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrorLog As String
            fileErrorLog = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' Rows.Add ran first, so the last row always exists here. Removing it means a failed
            ' insert leaves no half-filled row behind.
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
    End Sub
    ''' <summary>
    ''' Clears the line-entry controls for the next line; ComboBox5 and ComboBox6 keep their values.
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
    ''' One row with rate "0" is enough: it sets ARTIVA to 1, shows the exemption controls and stops
    ''' the loop. Earlier rows only reset the state, so the result depends on whether such a row
    ''' exists. An empty grid leaves everything unchanged.
    ''' </summary>
    Private Sub controlloartiva()
        Dim j As Integer

        For j = 0 To DataGridView1.RowCount - 1
            ' Cell 6 may hold the number 0 set by inserisciriga; the loose Object comparison with
            ' "0" still matches it.
            If (DataGridView1.Rows(j).Cells(6).Value = "0") Then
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

        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' Resets the four per-rate rows (the indexes aggiornatotali uses) and the invoice totals to
    ''' "0,00", then clears the customer fields. ARTIVA and ComboBox6 are not reset here.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo ERR_cancellafattura
        Dim j As Integer
        DataGridView1.Rows.Clear()

        For j = 0 To 3
            DataGridView2.Rows(j).Cells(0).Value = "0,00"
            DataGridView2.Rows(j).Cells(2).Value = "0,00"
            DataGridView2.Rows(j).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        TextBox23.Text = ""

        cancelladaticliente()

ERR_cancellafattura:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrorLog As String
            fileErrorLog = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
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
    ''' Marking every key as handled keeps text from being typed into ComboBox4, so it changes only
    ''' through list selection.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6, whose click emits the invoice, is enabled only while both Button3 and Button5
        ' are enabled.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ERR_combobox5
        Dim cmb1 As String
        Dim cmd1 As MySqlCommand
        Dim dr1 As MySqlDataReader
        Dim pp As String

        ' objConnection is shared. It is opened only if closed, and it is closed again after the
        ' read or in the handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        pp = ComboBox5.Text
        cmb1 = "SELECT * FROM Materiale WHERE CodInterno=@codinterno"
        cmd1 = New MySqlCommand(cmb1, objConnection)
        cmd1.Parameters.AddWithValue("@codinterno", pp)
        dr1 = cmd1.ExecuteReader()
        ' The result of Read is not checked. With no matching code, Item throws and the handler
        ' closes the reader and the connection.
        dr1.Read()
        ' Column 1 goes to TextBox11, which becomes cell 3 of a new line. Column 5 goes to
        ' TextBox12, the value inserisciriga multiplies by TextBox10.
        TextBox11.Text = dr1.Item(1).ToString
        TextBox12.Text = dr1.Item(5).ToString

        dr1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ERR_combobox5:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrorLog As String
            fileErrorLog = Application.StartupPath & "\Error.log"
            File.AppendAllText(fileErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If dr1 IsNot Nothing Then dr1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' The confirmation appears only after emettifattura returns.
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub

End Class
