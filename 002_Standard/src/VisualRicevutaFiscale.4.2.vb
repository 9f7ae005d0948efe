' Builds the line items of a Ricevuta Fiscale in a grid and resets the form's grids and fields.
' inserisciriga copies the entry controls into a new DataGridView1 row and computes that row's
' amounts from its own cells. controlloartiva later scans those rows to switch the VAT-exemption
' controls on or off through the shared ARTIVA flag. cancellafattura empties the rows and the
' total grids, then calls cancelladaticliente. Picking an item code in ComboBox5 fills the
' description and price fields from the Materiale table through the shared objConnection.
Imports System.Data.OleDb
Imports System.IO.File
Imports System.Windows.Forms

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub inserisciriga()
        On Error GoTo ErrorHandler
        Dim iva
        DataGridView1.Rows.Add(1)
        ' Appends ",00" unless the price text has exactly one comma, so "12" becomes "12,00" and
        ' "12,5" stays as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then iva = "" Else iva = ",00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & iva

        ' "Esente" stores a rate of 0 and sets ARTIVA to 1. Only "4", "10" and "20" are copied as
        ' rates, so any other text leaves cell 6 unset.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text

        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then iva = "" Else iva = ",00"

        ' Multiplication binds tighter than "&", so the numeric value of TextBox14 is formatted
        ' first and the suffix is added after it, e.g. "5" gives "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & iva
        ' Cell 5 is cell 1 times cell 4, which is why cell 4 must already hold a
        ' number-convertible price at this point.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim totaledariga As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' The row total is (cell 5 minus cell 7) plus that net times cell 6 percent. For example,
        ' 2 × 10,00 = 20, less 5 gives 15, and at rate 20 that is 15 + 3 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totaledariga + (totaledariga * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))
        Exit Sub
' Any failure above shows a message and appends the date, time, error number and description to
' Error.log in the startup folder. The row added so far stays in the grid.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " " & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Only the entry controls are emptied here. No grid row is touched.
    ''' </summary>
    Private Sub cancellariga()
        'selezione la riga e digli cancellarti
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
    ''' <summary>
    ''' The first row whose rate cell equals "0" turns exemption mode on and stops the scan. Each
    ''' earlier non-zero row turns it off, so the final state is on if any row is exempt and off
    ''' otherwise. With an empty grid, nothing changes.
    ''' </summary>
    Private Sub controlloartiva()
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'cancella fattura
        Dim msg As MsgBoxResult = MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo)
        If msg = MsgBoxResult.Yes Then cancellafattura()
    End Sub
    Private Sub cancellafattura()
        On Error GoTo ErrorHandler
        DataGridView1.Rows.Clear()

        ' Assumes DataGridView2 has at least four rows. A shorter grid jumps to the handler, which
        ' skips every reset after this point.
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
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " " & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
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
    ''' Marking every key press as handled stops typed characters from reaching the box, so its
    ''' value changes only by selection.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes usable only while both Button3 and Button5 are enabled. That check is
        ' made each time ComboBox4 changes.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A fresh dialog replaces PrintDialog1 on each click.
        PrintDialog1 = New Windows.Forms.PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrorHandler
        ' The connection is shared, so it is opened only if closed and closed again on both the
        ' normal and the error path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim nome As String = ComboBox5.Text
        Dim sSqlDoppione As String
        sSqlDoppione = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim cmd As New OleDbCommand(sSqlDoppione, objConnection)
        ' OleDb binds parameters by position, so the "?" name is just a placeholder for the single
        ' CodInterno value.
        cmd.Parameters.AddWithValue("?", nome)
        Dim reader As OleDbDataReader = cmd.ExecuteReader()
        ' If no item has this code, Read finds no row and reading the columns raises an error.
        reader.Read()
        ' Columns are read by ordinal from SELECT *, so these fields depend on the column order of
        ' Materiale: 1 goes to the description field and 5 to the price field.
        TextBox11.Text = reader.Item(1).ToString
        TextBox12.Text = reader.Item(5).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " " & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' emettifattura does the work, and the confirmation is shown once it returns.
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub
End Class
