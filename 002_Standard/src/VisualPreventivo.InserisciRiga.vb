' Builds the rows of a quote grid (DataGridView1) from the input controls, clears the grid and its
' totals, and fills the code and price boxes from the Materiale table. Choosing an item in
' ComboBox5 fills TextBox11 and TextBox12, and inserisciriga then copies them into a new row with
' quantity, discount and tax rate and computes the row total. controlloartiva scans the rows for a
' zero rate and keeps the shared ARTIVA flag and the exemption controls in step with it. The error
' handlers share one pattern: show a message box and append a line to Error.log in the startup
' folder.
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub inserisciriga()
        On Error GoTo L0
        ' The row is added before any value is read; an error further down jumps to L0, which
        ' takes this row out of the grid again.
        Dim NuovaRiga As Integer = -1
        NuovaRiga = DataGridView1.Rows.Add(1)
        ' Suffix for TextBox12: when the text holds exactly one comma it already has decimals and
        ' nothing is added, otherwise ",00" is appended, so "12" becomes "12,00" and "12,5" stays
        ' as it is.
        Dim ZEROPERCENTO
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ZEROPERCENTO = ""
        Else
            ZEROPERCENTO = ",00"
        End If
        ' Cells are written to the last row of the grid, which is assumed to be the row just added
        ' above.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & ZEROPERCENTO
        ' "Esente" stores a rate of 0, sets ARTIVA to 1 and locks ComboBox6. The rates 4, 10 and
        ' 20 are copied as typed.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            ZEROPERCENTO = ""
        Else
            ZEROPERCENTO = ",00"
        End If
        ' CDbl follows the current culture, and non-numeric text raises an error, so L0 removes
        ' the row. The result is stored as text with the same suffix rule.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * CDbl(TextBox14.Text) & ZEROPERCENTO
        ' Gross amount is quantity times unit price, using late-bound conversion of the cell
        ' values; 3 × "12,00" gives 36.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim importo As Double
        ' Net is gross minus discount, and cell 8 adds the tax percentage: with 36, a discount of
        ' 6 and a rate of 10, the net is 30 and the total is 30 + 3 = 33.
        importo = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = importo + (importo * (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))
L0:
        ' A successful run also falls through to L0, but Err.Number is then zero, so nothing
        ' happens.
        If Err.Number Then
            If NuovaRiga >= 0 Then DataGridView1.Rows.RemoveAt(NuovaRiga)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Empties the input fields that inserisciriga reads. ComboBox5 is left as it is.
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
    ''' Stops at the first row whose rate equals "0". The integer 0 from the "Esente" case compares
    ''' equal through late binding. So ARTIVA ends at 1 if any row is zero-rated, and at 0 if none
    ''' is. An empty grid leaves the flag and the controls unchanged.
    ''' </summary>
    Private Sub controlloartiva()
        Dim V As Integer

        For V = 0 To DataGridView1.RowCount - 1 Step +1
            If DataGridView1.Rows.Item(V).Cells(6).Value = "0" Then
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
        ' Asks for confirmation first, because clearing cannot be undone.
        If MsgBox("Cancellare tutte le righe del preventivo?", vbYesNo) = vbYes Then
            cancellafattura()
        End If

    End Sub
    Private Sub cancellafattura()
        ' DataGridView2 must have at least four rows. Otherwise indexing fails and control goes to
        ' L0 before DataGridView3 and the client fields are reset. ARTIVA is not reset here.
        On Error GoTo L0
        DataGridView1.Rows.Clear()
        For I = 0 To 3 Step +1
            DataGridView2.Rows.Item(I).Cells(0).Value = "0,00"
            DataGridView2.Rows.Item(I).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(I).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
L0:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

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
        ' Marking every key as handled blocks typing, so ComboBox4 changes only through list
        ' selection.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 follows the state Button3 and Button5 have at the moment of selection. It does
        ' not update when they change later.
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
        On Error GoTo L0
        ' Opened only if closed, and closed again at the end, so the shared connection is not left
        ' open by this lookup.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim oResultCommand As OleDbCommand
        Dim oResultReader As OleDbDataReader
        Dim sSql As String
        Dim stPremio As String
        stPremio = ComboBox5.Text
        sSql = "SELECT * FROM Materiale WHERE CodInterno=?"
        oResultCommand = New OleDbCommand(sSql, objConnection)
        ' OLE DB parameters are positional, so the name "?" only marks the slot for the code in
        ' ComboBox5.
        oResultCommand.Parameters.AddWithValue("?", stPremio)
        oResultReader = oResultCommand.ExecuteReader()
        ' The result of Read is not checked. If no material matches, Item raises an error and
        ' control jumps to L0, which closes the reader and the connection.
        oResultReader.Read()
        ' Columns are read by position within SELECT *: index 1 goes to TextBox11 and index 5 to
        ' TextBox12, which inserisciriga later stores as description and unit price.
        TextBox11.Text = oResultReader.Item(1).ToString
        TextBox12.Text = oResultReader.Item(5).ToString
        oResultReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number Then
            ' The reader is still Nothing if the error happened before ExecuteReader, hence the
            ' check before closing it.
            If oResultReader IsNot Nothing AndAlso Not oResultReader.IsClosed Then oResultReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Calls emettifattura and then confirms with a message box.
        emettifattura()
        MsgBox("Preventivi modificata")
    End Sub
End Class
