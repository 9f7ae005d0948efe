' Part of a WinForms form that loads the unit list (ComboBox2) and payment list (ComboBox4) from
' MySQL tables, filters and validates the numeric entry boxes for one document line, and keeps the
' add-line button Button5 enabled only while the line is complete and consistent. Each edit to the
' line fields re-runs the same enable test. Clicking Button5 calls inserisciriga and then
' aggiornatotali, which adds the newest DataGridView1 row into the per-VAT totals in DataGridView2
' and the grand totals in DataGridView3. The loaders share objConnection: they open it only if it
' is closed, and close it again when done or on error.
Imports System.Data.OleDb
Imports System.Math
Imports System.ServiceModel
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient


Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ComboBox2 receives the Misura names, Button5 adds the current line, and Button6 is enabled
    ''' only once a payment is chosen and there is something to save.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Swallowing every keystroke makes the combo effectively read-only, so its text can only come
    ''' from its list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress

        e.Handled = True

    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress

        e.Handled = True

    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        e.Handled = True

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        zModCliente.Show()

    End Sub

    ''' <summary>
    ''' Button6 needs both at least one line in DataGridView1 and a non-empty payment in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Call riempidaticlienti()
        If DataGridView1.RowCount > 0 And (ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        Call riempidaticlienti()

    End Sub

    ''' <summary>
    ''' Counts the rows first and then reads exactly that many names, so the count and the list come
    ''' from two separate queries.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo L0

        ' Clearing first keeps repeated calls from stacking duplicate entries.
        ComboBox2.Items.Clear()
        ' The shared connection is opened only when closed, so a caller that already holds it open
        ' is not disturbed; it is closed again below either way.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        Dim mySql_stm As String

        Dim max As Integer

        Dim i As Integer

        mySql_stm = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(mySql_stm, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        max = objReader.Item(0)
        objReader.Close()

        ' With an empty table the second query is skipped and the combo stays empty.
        If max > 0 Then
            mySql_stm = "SELECT Nome FROM Misura "
            objCommand = New MySqlCommand(mySql_stm, objConnection)
            objReader = objCommand.ExecuteReader()


            For i = 0 To max - 1
                objReader.Read()
                ComboBox2.Items.Add(objReader.Item(0))
            Next

            objReader.Close()

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The normal path also falls through to this label; Err.Number is then 0, so only a real error
' reaches the message and the log.
L0:
        ' Error Handling 
        If Err.Number <> 0 Then
        ' The connection is closed before reporting so a failed load does not leave it open for
        ' the next caller.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Appends one line to Error.log in the startup folder with day/month/year, hour:minute,
        ' error number, Err.Erl, form name and description.
        IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        Exit Sub
      Else


        End If

    End Sub

    ''' <summary>
    ''' Same two-query pattern as riempiMisura, but it reads Pagamento into ComboBox4, whose text
    ''' later gates Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo L0

        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        Dim mySql_stm As String

        Dim max As Integer

        Dim i As Integer

        mySql_stm = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(mySql_stm, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        max = objReader.Item(0)
        objReader.Close()

        If max > 0 Then
            mySql_stm = "SELECT Nome FROM Pagamento "
            objCommand = New MySqlCommand(mySql_stm, objConnection)
            objReader = objCommand.ExecuteReader()


            For i = 0 To max - 1
                objReader.Read()
                ComboBox4.Items.Add(objReader.Item(0))
            Next

            objReader.Close()

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        ' Error Handling
        If Err.Number <> 0 Then
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        Exit Sub
      Else


        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' Only digits, backspace (8) and comma (44) get through; comma is the decimal separator
        ' these fields use, as in "0,00".
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True

        End If

    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        Dim arraystr() As String

        Dim a As Integer

        If TextBox10.Text = "" Then

            TextBox10.Text = ""

        End If

        ' Splitting on comma detects more than one decimal separator: "1,5" gives UBound 1 and is
        ' kept, "1,2,3" gives UBound 2 and is rejected. An empty string gives UBound 0.
        arraystr = Split(TextBox10.Text, ",")

        a = UBound(arraystr)

        If a > 1 Then

            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Each handler recomputes the same rule. All six fields must be non-empty, and the total in
    ''' TextBox14 must not exceed unit price TextBox12 times quantity TextBox10. With a
    ''' comma-decimal culture, "2,50" × "4" gives tot 10, so a TextBox14 of "9,00" enables Button5
    ''' and "11,00" disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' With Resume Next, a CDbl that fails on empty or partial text leaves the variable at its
        ' default 0 and the check still runs.
        On Error Resume Next
        Dim prezzotot As Double
        prezzotot = CDbl(TextBox14.Text) * 1

        Dim tot As Double

        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        ' VB's And evaluates every operand; the text checks, not the numeric comparison, are what
        ' reject blank fields.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzotot <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim prezzotot As Double
        prezzotot = CDbl(TextBox14.Text) * 1
        Dim tot As Double

        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzotot <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Unlike the quantity box, an empty or malformed price is reset to "0,00" rather than to
    ''' blank.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        Dim arraystr() As String

        Dim a As Integer

        If TextBox12.Text = "" Then

            TextBox12.Text = "0,00"

        End If

        arraystr = Split(TextBox12.Text, ",")

        a = UBound(arraystr)

        If a > 1 Then

            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" placeholder so the user can type straight away; Leave puts it
    ''' back if the box is left empty.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick

        If TextBox12.Text = "0,00" Then

            TextBox12.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' The If/Else only reassigns prezzotot from TextBox14 again, so the outcome matches the other
    ''' handlers: a failed CDbl keeps it at 0.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next

        Dim prezzotot As Double
        prezzotot = CDbl(TextBox14.Text) * 1

        If TextBox14.Text <> "" Then
            prezzotot = CDbl(TextBox14.Text)
        Else
            prezzotot = CDbl(TextBox14.Text) * 1
        End If

        Dim tot As Double

        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzotot <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True

        End If

    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave

        Dim arraystr() As String

        Dim a As Integer

        If TextBox14.Text = "" Then

            TextBox14.Text = "0,00"

        End If

        arraystr = Split(TextBox14.Text, ",")

        a = UBound(arraystr)

        If a > 1 Then

            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")

        End If

        Exit Sub

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick

        If TextBox14.Text = "0,00" Then

            TextBox14.Text = ""

        End If

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next

        Dim prezzotot As Double
        prezzotot = CDbl(TextBox14.Text) * 1
        Dim tot As Double
        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzotot <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Here tot is the bare TextBox12 value, not multiplied by TextBox10, so choosing a unit
    ''' compares the total with the unit price alone.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next

        Dim prezzotot As Double
        prezzotot = CDbl(TextBox14.Text)
        Dim tot As Double
        tot = CDbl(TextBox12.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzotot <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' ComboBox3 holds the VAT category; besides the enable test it controls the exemption
    ''' controls.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim prezzotot As Double
        prezzotot = CDbl(TextBox14.Text)
        Dim tot As Double
        tot = CDbl(TextBox12.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzotot <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' "Esente" shows ComboBox6, TextBox13 and both labels.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True

        Else
            ' Other categories hide them only when ARTIVA is 0; otherwise they keep their current
            ' visibility.
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Button6 is enabled here only if Button3 is enabled and a payment is chosen.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' inserisciriga must run first, because aggiornatotali reads the last row of DataGridView1
        ' and treats it as the line just added.
        Call inserisciriga()
        Call aggiornatotali()

    End Sub

    ''' <summary>
    ''' Adds the newest line to the running totals. The VAT text picks the DataGridView2 row:
    ''' "Esente"→0, "4"→1, "10"→2, "20"→3. Any other text leaves riga at 0, so it is summed with the
    ''' exempt row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo L0
        'devo capire qual'è il valore della riga
        Dim perc As Integer
        Dim riga As Integer = 0
        perc = 0

        Select Case ComboBox3.Text

            Case "Esente"
                riga = 0
                perc = 0
            Case "4"
                riga = 1
                perc = 4
            Case "10"
                riga = 2
                perc = 10
            Case "20"
                riga = 3
                perc = 20

        End Select

        ' DataGridView1 cells 5, 7 and 8 go into cells 0, 2 and 3 of the chosen DataGridView2 row.
        ' A "10" line adds to row 2.
        DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the new value by 1 before adding makes that operand numeric, so late-bound +
        ' adds instead of concatenating.
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 keeps grand totals of cells 7 and 8 across all VAT categories,
        ' whatever riga was chosen.
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        ' Exit Sub keeps the success path from entering the error block.
        Exit Sub
' The grids are not rolled back here, so the totals may already be partly updated when the error
' is reported.
L0:
        ' Error Handling
        If Err.Number <> 0 Then

        MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + CStr(Date.Now.Hour) + ":" + CStr(Date.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbNewLine)
        Exit Sub
      Else


        End If
    End Sub

End Class
