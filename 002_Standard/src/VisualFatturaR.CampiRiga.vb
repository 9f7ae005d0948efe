' Handles row entry on this form: it fills ComboBox2 and ComboBox4 from the Misura and Pagamento
' tables, limits the numeric boxes to digits, backspace and comma, and decides when Button5 may
' add a row. Every edit of TextBox10, TextBox11, TextBox12, TextBox14, ComboBox2 or ComboBox3
' reruns the same check. That check enables Button5 only while all six hold text and TextBox14 is
' not greater than TextBox12 times TextBox10. Clicking Button5 calls inserisciriga and then
' aggiornatotali, which adds the new last row of DataGridView1 into one row of DataGridView2 and
' into the single totals row of DataGridView3. The two list fillers share objConnection, opening
' it if closed and closing it on both the normal and the error path.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox13, Label17 and Label18 are shown together with ComboBox6 when ComboBox3 reads
    ''' "Esente". Button6 is enabled or disabled from ComboBox1_SelectedIndexChanged and from
    ''' Button5_Click.
    ''' </summary>
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Discarding every keystroke keeps ComboBox3 from taking typed text, so its value comes only
    ''' from picking an item; ComboBox2 and ComboBox1 below do the same.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub


    ''' <summary>
    ''' Enables Button3 and refreshes data through riempidaticlienti. Button6 is enabled only when
    ''' DataGridView1 already has rows and ComboBox4 holds text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Changing CheckBox1 refreshes the same data as a selection in ComboBox1.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Reloads ComboBox2 with the Nome column of the Misura rows. The first query counts the rows,
    ''' so the second reader is read exactly that many times; with a count of zero the list stays
    ''' empty and the second query is skipped.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler
        ComboBox2.Items.Clear()
        ' The connection is shared: it is opened only if closed and is closed again before
        ' leaving, so callers cannot rely on it staying open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim line As String
        line = "SELECT count(*) FROM Misura "
        Dim Comando As New OleDbCommand(line, objConnection)
        Dim RDR0 As OleDbDataReader
        Dim RowCount As Integer
        RDR0 = Comando.ExecuteReader
        RDR0.Read()
        ' The count arrives as the first column of the single result row, and this reader is
        ' closed before the second command runs on the same connection.
        RowCount = RDR0(0)
        RDR0.Close()
        If RowCount > 0 Then
            line = "SELECT Nome FROM Misura "
            Dim Comando1 As New OleDbCommand(line, objConnection)
            Dim RDR1 As OleDbDataReader
            RDR1 = Comando1.ExecuteReader
            Dim index As Integer
            For index = 0 To RowCount - 1
                RDR1.Read()
                ComboBox2.Items.Add(RDR1(0))
            Next
            RDR1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' On any failure the connection is closed and the user sees the error number and form name. A line
' with date, time, error number, Erl and description is appended to Error.log in the application
' folder, and the list may be left partly filled.
ErrorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" _
               & Err.Number.ToString() & _
               " in Form " & Me.Name.ToString & _
               vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    ''' <summary>
    ''' Follows the same pattern as riempiMisura, filling ComboBox4 from the Nome column of
    ''' Pagamento; Button6 depends on ComboBox4 holding text.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim line As String
        line = "SELECT count(*) FROM Pagamento "
        Dim Comando As New OleDbCommand(line, objConnection)
        Dim RDR0 As OleDbDataReader
        Dim RowCount As Integer
        RDR0 = Comando.ExecuteReader
        RDR0.Read()
        RowCount = RDR0(0)
        RDR0.Close()
        If RowCount > 0 Then
            line = "SELECT Nome FROM Pagamento "
            Dim Comando1 As New OleDbCommand(line, objConnection)
            Dim RDR1 As OleDbDataReader
            RDR1 = Comando1.ExecuteReader
            Dim index As Integer
            For index = 0 To RowCount - 1
                RDR1.Read()
                ComboBox4.Items.Add(RDR1(0))
            Next
            RDR1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ErrorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" _
               & Err.Number.ToString() & _
               " in Form " & Me.Name.ToString & _
               vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through only digits, backspace (8) and comma (44). A dot or minus sign is
        ' swallowed, so decimals must be typed with the comma.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim tmp As Integer
        ' Counting comma-separated parts rejects more than one comma. "1,5" splits into two parts
        ' (UBound 1) and is kept, while "1,5,2" splits into three (UBound 2) and the box is
        ' cleared.
        Dim a() As String = Split(TextBox10.Text, ",")
        tmp = UBound(a)
        If tmp > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' While a box is empty or holds only a comma, the numeric conversions fail and Resume Next
        ' leaves campoSP or cmpc1 at 0; the text checks in the If still keep Button5 disabled for
        ' empty boxes.
        On Error Resume Next
        Dim campoSP, cmpc1 As Double
        campoSP = TextBox14.Text * 1
        cmpc1 = TextBox12.Text * 1 * TextBox10.Text
        ' Button5 is enabled only when all six fields have text and TextBox14 does not exceed
        ' TextBox12 times TextBox10. With a comma-decimal culture, TextBox12 "2,50" and TextBox10
        ' "4" give 10, so TextBox14 "3" enables the button and "12" disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not campoSP > cmpc1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Runs the same check as TextBox10_TextChanged when TextBox11 changes; TextBox11 only needs to
    ''' hold text.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim campoSP, cmpc1 As Double
        campoSP = TextBox14.Text * 1
        cmpc1 = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not campoSP > cmpc1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Applies the same digit, backspace and comma filter as TextBox10.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty box is given the placeholder "0,00". A value with two or more commas is reset to
    ''' that placeholder with a message, using the same split count as TextBox10_Leave.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim tmp As Integer
        Dim a() As String = Split(TextBox12.Text, ",")
        tmp = UBound(a)
        If tmp > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub
    ''' <summary>
    ''' Clicking clears the "0,00" placeholder so typing does not append to it; any other value is
    ''' kept.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim campoSP, cmpc1 As Double
        campoSP = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            campoSP = TextBox14.Text
        End If
        cmpc1 = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not campoSP > cmpc1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If


    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same placeholder and comma check as TextBox12_Leave.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim tmp As Integer
        Dim a() As String = Split(TextBox14.Text, ",")
        tmp = UBound(a)
        If tmp > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim campoSP, cmpc1 As Double
        campoSP = TextBox14.Text * 1
        cmpc1 = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not campoSP > cmpc1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing an item in ComboBox2 reruns the Button5 check. Assigning TextBox14 straight to the
    ''' Double converts it the same way as the "* 1" form in the other handlers.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim campoSP, cmpc1 As Double
        campoSP = TextBox14.Text
        cmpc1 = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not campoSP > cmpc1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim campoSP, cmpc1 As Double
        campoSP = TextBox14.Text
        cmpc1 = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not campoSP > cmpc1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' For "Esente" the extra controls ComboBox6, TextBox13, Label17 and Label18 are shown. For
        ' other values they are hidden only when ARTIVA is 0, so with a nonzero ARTIVA they keep
        ' whatever visibility they had.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only when ComboBox4 holds text and Button3 is enabled, which
        ' ComboBox1_SelectedIndexChanged sets.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Order matters here: aggiornatotali reads the last row of DataGridView1, which only
        ' exists once inserisciriga has added it, and a row that inserisciriga removed again adds
        ' nothing.
        Dim righe As Integer = DataGridView1.Rows.Count
        Call inserisciriga()
        If DataGridView1.Rows.Count = righe Then Exit Sub
        Call aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the last row of DataGridView1 into running totals. ComboBox3 is matched against the
    ''' texts of Principale.IVA1 to IVA4 to pick row 0 to 3 of DataGridView2; if nothing matches,
    ''' store keeps 0 and the amounts go to row 0.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ErrorHandler
        Dim ciccio As Integer
        Dim store As Integer = 0
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                store = 0
                ciccio = 0
            Case Principale.IVA2.Text
                store = 1
                ciccio = 4
            Case Principale.IVA3.Text
                store = 2
                ciccio = 10
            Case Principale.IVA4.Text
                store = 3
                ciccio = 20
        End Select
        ' Cells 5, 7 and 8 of the new row are added into cells 0, 2 and 3 of the chosen
        ' DataGridView2 row, so at least four rows must exist there. With store 2, a new row whose
        ' cell 7 is 50 raises row 2, cell 2 by 50.
        DataGridView2.Rows(store).Cells(0).Value = (DataGridView2.Rows(store).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(store).Cells(2).Value = DataGridView2.Rows(store).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(store).Cells(3).Value = (DataGridView2.Rows(store).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 collects cells 7 and 8 of every added row, whichever DataGridView2
        ' row was chosen.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
        Exit Sub
' No connection is used here, so the handler only reports and logs; totals updated before the
' failing line stay changed.
ErrorHandler:
        MsgBox("Unexpected error" _
               & Err.Number.ToString() & _
               " in Form " & Me.Name.ToString & _
               vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub
End Class
