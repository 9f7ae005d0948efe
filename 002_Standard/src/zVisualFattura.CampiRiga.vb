' Line-entry logic for the form: it fills ComboBox2 and ComboBox4 from the Misura and Pagamento
' tables through the shared objConnection. It also restricts the amount boxes to digits and
' commas. After each change it re-checks whether Button5 may add a line. Button5 enables only when
' every line field is filled and TextBox14 does not exceed TextBox12 times TextBox10. Clicking it
' calls inserisciriga and then aggiornatotali, which adds the new last row of DataGridView1 into
' the totals held in DataGridView2 and DataGridView3.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checked only when ComboBox3 is set to something other than "Esente": the exemption controls
    ''' are hidden again only if this equals 0, otherwise they stay as they were.
    ''' </summary>
    Private ARTIVA As Object

    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Setting Handled swallows every typed character, so the text of these combo boxes changes
    ''' only by picking a list item; ComboBox2 and ComboBox1 below do the same.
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
    ''' Button6 needs both at least one row in DataGridView1 and a value in ComboBox4; VB's And
    ''' evaluates both sides here.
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

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()

    End Sub

    ''' <summary>
    ''' Reloads ComboBox2 from the Nome column of Misura: a count query sizes the read loop, then
    ''' the names are added in reader order; with zero rows the box is simply left empty.
    ''' </summary>
    Private Sub riempiMisura()

        On Error GoTo dSaida

        ComboBox2.Items.Clear()

        ' Opens the shared connection only when it is closed, so a connection already open on
        ' entry is reused.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim txtSQLQuery As String
        Dim objDataReader As MySqlDataReader
        Dim rowAffected As Integer

        txtSQLQuery = "SELECT count(*) FROM Misura "
        Dim objSQLCommand As New MySqlCommand(txtSQLQuery, objConnection)

        objDataReader = objSQLCommand.ExecuteReader()
        objDataReader.Read()

        rowAffected = objDataReader.Item(0)

        objDataReader.Close()

        Dim i As Integer

        If rowAffected > 0 Then

            txtSQLQuery = "SELECT Nome FROM Misura "
            Dim objSQLCommand1 As MySqlCommand
            Dim objDataReader1 As MySqlDataReader
            objSQLCommand1 = New MySqlCommand(txtSQLQuery, objConnection)
            objDataReader1 = objSQLCommand1.ExecuteReader()
            ' The loop runs exactly the counted number of times rather than until Read returns
            ' False, so the item count comes from the first query; an exception on the read jumps
            ' to dSaida.
            For i = 0 To rowAffected - 1
                objDataReader1.Read()
                ComboBox2.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()

        End If

        ' The connection is closed whenever it is open at this point, even if it was already open
        ' on entry, so callers must not expect it to stay open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
dSaida:
        If Err.Number <> 0 Then
            ' Closing the connection also closes the reader an error left open on it.
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            ' Shows the error number to the user and appends one line to Error.log beside the
            ' executable, with day/month/year and hour:minute unpadded, the error number, Erl and
            ' the description.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, but it fills ComboBox4 from Pagamento;
    ''' ComboBox4 having text is one of the conditions for Button6.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo dSaida

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim txtSQLQuery As String
        Dim objDataReader As MySqlDataReader
        Dim rowAffected As Integer

        txtSQLQuery = "SELECT count(*) FROM Pagamento "
        Dim objSQLCommand As New MySqlCommand(txtSQLQuery, objConnection)

        objDataReader = objSQLCommand.ExecuteReader()
        objDataReader.Read()

        rowAffected = objDataReader.Item(0)

        objDataReader.Close()

        Dim i As Integer

        If rowAffected > 0 Then

            txtSQLQuery = "SELECT Nome FROM Pagamento "
            Dim objSQLCommand1 As MySqlCommand
            Dim objDataReader1 As MySqlDataReader
            objSQLCommand1 = New MySqlCommand(txtSQLQuery, objConnection)
            objDataReader1 = objSQLCommand1.ExecuteReader()
            For i = 0 To rowAffected - 1
                objDataReader1.Read()
                ComboBox4.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
dSaida:
        If Err.Number <> 0 Then
            ' Closing the connection also closes the reader an error left open on it.
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44), the comma serving as
    ''' decimal separator; TextBox12 and TextBox14 use the same filter.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' More than one comma is rejected: "12,5" splits into two parts (UBound 1) and is kept,
        ' while "1,2,3" gives UBound 2 and clears the box.
        Dim arrSplit() As String = Split(TextBox10.Text, ",")
        Dim arrUpper As Integer = UBound(arrSplit)

        If arrUpper > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Button5 rule, repeated in every line-field handler: all four text boxes and
    ''' ComboBox2/ComboBox3 non-empty, and TextBox14 at most TextBox12 × TextBox10. For example,
    ''' 2,50 × 4 = 10, so 10,00 enables it and 12,00 disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Text-to-number conversions follow the current culture; when one fails (say, an empty
        ' box), Resume Next skips the assignment and the variable keeps 0.
        On Error Resume Next
        Dim TotaleRiga As Double
        Dim LetteraxNumeroMisure As Double
        TotaleRiga = TextBox14.Text * 1
        LetteraxNumeroMisure = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TotaleRiga <= LetteraxNumeroMisure Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox11 has no key filter here and takes part in the rule only through its non-empty
    ''' check.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim TotaleRiga As Double
        Dim LetteraxNumeroMisure As Double
        TotaleRiga = TextBox14.Text * 1
        LetteraxNumeroMisure = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TotaleRiga <= LetteraxNumeroMisure Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty box becomes "0,00" on leaving, so the field always keeps a parseable
            ' placeholder.
            TextBox12.Text = "0,00"
        End If
        Dim arrSplit() As String = Split(TextBox12.Text, ",")
        Dim arrUpper As Integer = UBound(arrSplit)

        If arrUpper > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" placeholder so the user can type a value without deleting it
        ' first.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim TotaleRiga As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            TotaleRiga = TextBox14.Text
        End If

        Dim LetteraxNumeroMisure As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TotaleRiga <= LetteraxNumeroMisure Then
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

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim arrSplit() As String = Split(TextBox14.Text, ",")
        Dim arrUpper As Integer = UBound(arrSplit)

        If arrUpper > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim TotaleRiga As Double
        Dim LetteraxNumeroMisure As Double
        TotaleRiga = TextBox14.Text * 1
        LetteraxNumeroMisure = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TotaleRiga <= LetteraxNumeroMisure Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        ' If TextBox14 is empty this conversion fails and TotaleRiga stays 0, but the empty-text
        ' check still disables Button5.
        Dim TotaleRiga As Double = TextBox14.Text
        Dim LetteraxNumeroMisure As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TotaleRiga <= LetteraxNumeroMisure Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim TotaleRiga As Double = TextBox14.Text
        Dim LetteraxNumeroMisure As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TotaleRiga <= LetteraxNumeroMisure Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Choosing "Esente" reveals ComboBox6, TextBox13 and their labels.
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
        ' Button3 is enabled by ComboBox1_SelectedIndexChanged, so Button6 needs that selection
        ' plus a ComboBox4 value.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' Order matters here: the line must be in DataGridView1 before aggiornatotali reads its
        ' last row, and a row that inserisciriga removed again adds nothing.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count = righe Then Exit Sub

        aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the newest DataGridView1 row into DataGridView2's row for the chosen rate and into
    ''' DataGridView3's single row. It expects DataGridView2 to already hold four rows and
    ''' DataGridView3 one, and it must run once per inserted line, or the totals drift.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo dSaida

        Dim IndiceAliquota As Integer = 0
        Dim Aliquota As Integer
        ' Maps ComboBox3 text to DataGridView2 row index: "Esente"→0, "4"→1, "10"→2, "20"→3; any
        ' other text leaves the index at 0, so the amounts land in the "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente"
                IndiceAliquota = 0
                Aliquota = 0
            Case "4"
                IndiceAliquota = 1
                Aliquota = 4
            Case "10"
                IndiceAliquota = 2
                Aliquota = 10
            Case "20"
                IndiceAliquota = 3
                Aliquota = 20
        End Select

        ' Cell 5 of the new line goes to cell 0 of the rate row, cell 7 to cell 2 and cell 8 to
        ' cell 3.
        DataGridView2.Rows(IndiceAliquota).Cells(0).Value = (DataGridView2.Rows(IndiceAliquota).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell value by 1 makes it numeric before the +, so the values are added
        ' rather than joined as text; for example, 100 plus a new 50 gives 150.
        DataGridView2.Rows(IndiceAliquota).Cells(2).Value = DataGridView2.Rows(IndiceAliquota).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(IndiceAliquota).Cells(3).Value = (DataGridView2.Rows(IndiceAliquota).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 keeps running totals of cells 7 and 8 across all rates, so it should
        ' equal the sum of DataGridView2's cells 2 and 3.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)


        Exit Sub
' No database work happens here, so unlike the fill routines this handler has no connection to
' close before it reports and logs.
dSaida:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

End Class
