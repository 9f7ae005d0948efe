' Builds the lines of a fiscal receipt in DataGridView1 from the input controls, computing each
' line's amount, discount and VAT-inclusive total, and clears the lines, the totals grids and the
' customer fields on request. Choosing an item code reads its description and price from the
' Materiale table into the input boxes before the line is added. The ARTIVA flag and ComboBox6
' follow VAT exemption: inserisciriga sets them when an exempt line is added, and controlloartiva
' recomputes them from the whole grid. Several routines show errors and append them to Error.log
' beside the executable.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.ServiceModel
Imports System.Web
Imports System.Windows.Forms
Imports System.IO.Compression
Imports System.Drawing.Printing
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns used here: 0 item, 1 quantity, 2 code, 3 description, 4 unit price, 5 amount, 6
    ''' VAT rate, 7 discount, 8 line total.
    ''' </summary>
    Private Sub inserisciriga()
        ' Any error jumps to L0. The discount is converted before the row is added, so an empty or
        ' non-numeric discount leaves no partly filled row in the grid.
        On Error GoTo L0
        Dim sconto As Double = CDbl(TextBox14.Text)
        DataGridView1.Rows.Add(1)

        Dim y3
        ' Appends ",00" unless the text has exactly one comma, so "12" becomes "12,00" and "12,5"
        ' stays as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            y3 = ""
        Else
            y3 = ",00"
        End If


        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & y3

        ' An exempt line stores rate 0 and sets ARTIVA, which controlloartiva later detects
        ' through the same 0.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' Only these rates fill column 6; any other text leaves the rate cell empty.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            y3 = ""
        Else
            y3 = ",00"
        End If
        ' The discount is written as text, with ",00" added on the same one-comma rule used for
        ' the price.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * sconto) & y3

        ' The cell values are late bound, so the quantity and price text are converted to numbers
        ' for the multiplication.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim prezzo As Double
        prezzo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Discount is taken before VAT: quantity 2, price "10,00", discount "5,00", rate 10 gives
        ' amount 20, prezzo 15 and total 16,5.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = prezzo + (prezzo * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

L0:
        ' Successful runs also fall through to L0, where Err.Number is 0, so nothing is shown or
        ' logged.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(directory, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " " & "in" & " " & "Form" & " " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Clears the line inputs but leaves ComboBox5, the item code, as it was.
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
    ''' Any row whose rate equals 0 sets ARTIVA to 1, shows the exemption controls and stops; with
    ''' no such row, the last row checked leaves ARTIVA at 0. With an empty grid the loop does not
    ''' run and the state is unchanged.
    ''' </summary>
    Private Sub controlloartiva()
        For i As Integer = 0 To DataGridView1.RowCount - 1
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
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub
    Private Sub cancellafattura()
        On Error GoTo L0
        DataGridView1.Rows.Clear()

        Dim x As Integer = 0
        ' Resets exactly four rows (x from 0 to 3), so DataGridView2 must hold at least four rows,
        ' or the error jumps to L0 and the later resets are skipped.
        Do
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
            x = x + 1
        Loop Until x > 3

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(directory, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " " & "in" & " " & "Form" & " " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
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
        ' Discards every typed key, so ComboBox4 changes only by choosing from its list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while Button3 and Button5 are both enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces PrintDialog1 on each click, and the settings chosen are left on
        ' that field; the dialog result is not read.
        Me.PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cod As String = ComboBox5.Text
        ' OLE DB binds "?" by position, so the "@CodInterno" name given to the parameter has no
        ' effect on matching.
        Dim sql As String = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim objCommand As New OleDb.OleDbCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", cod)
        Dim objReader As OleDb.OleDbDataReader = objCommand.ExecuteReader
        ' If no row matches, reading column 1 raises an error and control passes to L0, where the
        ' connection is closed.
        objReader.Read()
        TextBox11.Text = objReader(1).ToString
        TextBox12.Text = objReader(5).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


L0:
        If Err.Number <> 0 Then
            ' The connection is closed here because an error skips the normal close above.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim directory As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(directory, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " " & "in" & " " & "Form" & " " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub
End Class
