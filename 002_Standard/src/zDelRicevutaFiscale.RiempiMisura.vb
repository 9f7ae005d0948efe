' Fills ComboBox2 and ComboBox4 from the Nome column of the Misura and Pagamento tables, and turns
' the entry fields (Misura, quantity, TextBox11, price, amount subtracted, rate) into rows of
' DataGridView1. Every edit to those fields reruns the same check. That check enables Button5 only
' when all of them are filled and the amount subtracted does not exceed quantity times price.
' Button5 calls inserisciriga to build the row. Only if that row survives does it call
' aggiornatotali, which adds the row's figures to the per-rate row of DataGridView2 and to the
' single totals row of DataGridView3. Both database methods share the objConnection field, opening
' it when closed and closing it when done, and their failures are shown to the user and appended
' to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below, such as ComboBox2.KeyPress and
    ''' Button5.Click, can attach to these controls.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button

    ''' <summary>
    ''' Discarding every key press means ComboBox3 takes only a choice from its list, never typed
    ''' text; ComboBox2 and ComboBox1 below do the same.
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
    
    ''' <summary>
    ''' Show rather than ShowDialog opens ModCliente without blocking this form.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Enables Button3 and reloads through riempidaticlienti, then enables Button6 only when
    ''' DataGridView1 already holds a row and ComboBox4 has a value.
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
    ''' Reloads ComboBox2 with two queries: a count of Misura first, then exactly that many reads of
    ''' Nome. Clearing the list first keeps repeated calls from duplicating entries.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errore
        ComboBox2.Items.Clear()
        ' objConnection is shared with other methods, so it is opened only when closed and closed
        ' again at the end of the success path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Comando As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim NumeroRighe As Integer
        Dim StrComandoSelect As String

        StrComandoSelect = "SELECT count(*) FROM Misura "
        Comando = New MySqlCommand(StrComandoSelect, objConnection)
        myReader = Comando.ExecuteReader
        myReader.Read()
        ' This count sets how many times the loop below calls Read on the second reader.
        NumeroRighe = myReader(0)
        myReader.Close()

        If NumeroRighe > 0 Then
            StrComandoSelect = "SELECT Nome FROM Misura "
            Dim Comando1 As New MySqlCommand(StrComandoSelect, objConnection)
            Dim myReader1 As MySqlDataReader
            myReader1 = Comando1.ExecuteReader

            For i = 0 To NumeroRighe - 1
                myReader1.Read()
                ComboBox2.Items.Add(myReader1(0))
            Next
            myReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
        '--------
errore:
        ' Reached only through On Error: the user sees the error number, one line with date, time,
        ' number and description is appended to Error.log in the application folder, and the
        ' shared connection is closed so the next caller can reopen it.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same two-query pattern as riempiMisura, filling ComboBox4 from the Nome column of Pagamento;
    ''' ComboBox4 having a value is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errore
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Comando As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim NumeroRighe As Integer
        Dim StrComandoSelect As String

        StrComandoSelect = "SELECT count(*) FROM Pagamento "
        Comando = New MySqlCommand(StrComandoSelect, objConnection)
        myReader = Comando.ExecuteReader
        myReader.Read()
        NumeroRighe = myReader(0)
        myReader.Close()

        If NumeroRighe > 0 Then
            StrComandoSelect = "SELECT Nome FROM Pagamento "
            Dim Comando1 As New MySqlCommand(StrComandoSelect, objConnection)
            Dim myReader1 As MySqlDataReader
            myReader1 = Comando1.ExecuteReader

            For i = 0 To NumeroRighe - 1
                myReader1.Read()
                ComboBox4.Items.Add(myReader1(0))
            Next
            myReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
        '--------
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Exit Sub
        End If
    End Sub
    
    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44), so the comma is the
    ''' only decimal separator that can be typed.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim vetSplit As String()
        Dim nSplit As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Split gives one more piece than there are commas, so UBound above 1 means two or more
        ' commas: '1,5' gives 1 and is kept, '1,5,2' gives 2 and clears the box. Unlike the price
        ' and TextBox14, an empty quantity stays empty.
        vetSplit = Split(TextBox10.Text, ",")
        nSplit = UBound(vetSplit)
        If nSplit > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Decides whether Button5 may be enabled. On Error Resume Next skips a failed conversion of
    ''' empty or non-numeric text, leaving that variable at 0. With a comma-decimal culture,
    ''' quantity '3', price '2,50' and TextBox14 '1' give xtotriga 7.5 and xscontotot 1, so Button5
    ''' is enabled if the other four fields are filled.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim xscontotot As Double
        Dim xtotriga As Double
        xscontotot = TextBox14.Text * 1
        xtotriga = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And xscontotot <= xtotriga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox10_TextChanged; TextBox11 takes no part in the arithmetic and only has
    ''' to be non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim xscontotot As Double
        Dim xtotriga As Double
        xscontotot = TextBox14.Text * 1
        xtotriga = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And xscontotot <= xtotriga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox10: digits, backspace and comma.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An emptied price becomes '0,00', and a value with two or more commas is reset to '0,00' with
    ''' a message.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim vetSplit As String()
        Dim nSplit As Integer
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        vetSplit = Split(TextBox12.Text, ",")
        nSplit = UBound(vetSplit)
        If nSplit > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clicking into a box that still shows the '0,00' default empties it so the user can type at
    ''' once; any other value is left alone.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same enabling check; when TextBox14 is non-empty its text is also assigned to xscontotot
    ''' directly, which yields the same number.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim xscontotot As Double
        Dim xtotriga As Double
        xscontotot = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            xscontotot = TextBox14.Text
        End If
        xtotriga = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And xscontotot <= xtotriga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same rule as TextBox12_Leave: empty or multi-comma text becomes '0,00', the latter with a
    ''' message.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim vetSplit As String()
        Dim nSplit As Integer
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        vetSplit = Split(TextBox14.Text, ",")
        nSplit = UBound(vetSplit)
        If nSplit > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Same default-clearing behaviour as TextBox12_MouseClick.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same enabling check, rerun whenever the amount subtracted changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim xscontotot As Double
        Dim xtotriga As Double
        xscontotot = TextBox14.Text * 1
        xtotriga = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And xscontotot <= xtotriga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same enabling check, run when a Misura entry is picked.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim xscontotot As Double
        Dim xtotriga As Double
        xscontotot = TextBox14.Text
        xtotriga = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And xscontotot <= xtotriga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the same enabling check, then sets which extra controls are visible for the chosen
    ''' rate.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim xscontotot As Double
        Dim xtotriga As Double
        xscontotot = TextBox14.Text
        xtotriga = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And xscontotot <= xtotriga Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' 'Esente' shows ComboBox6, TextBox13 and both labels. They are hidden again only while
        ' ARTIVA is 0. Because inserisciriga sets ARTIVA to 1 when it adds an 'Esente' row,
        ' picking another rate after that leaves them visible.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 needs Button3 enabled, which a ComboBox1 selection does, and a value in
        ' ComboBox4.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' inserisciriga removes its row again if it fails, so comparing row counts tells whether a
        ' row was really added. aggiornatotali always reads the last row, so calling it after a
        ' failure would add the previous row's figures a second time.
        Dim righePrima As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righePrima Then
            aggiornatotali()
        End If
    End Sub


    ''' <summary>
    ''' Adds the last DataGridView1 row into the running totals. The rate text picks the
    ''' DataGridView2 row: 'Esente' 0, '4' 1, '10' 2, '20' 3; any other text leaves IVA at 0 and
    ''' uses row 0. DataGridView2 must have at least four rows and DataGridView3 at least one.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim nRiga As Integer
        Dim IVA As Integer = 0
        Select Case ComboBox3.Text
            Case "Esente"
                IVA = 0
                nRiga = 0
            Case "4"
                IVA = 1
                nRiga = 4
            Case "10"
                IVA = 2
                nRiga = 10
            Case "20"
                IVA = 3
                nRiga = 20
        End Select

        ' Column 0 collects quantity times price (cell 5), column 2 the amount subtracted (cell 7)
        ' and column 3 the line result (cell 8). Cell 7 holds text such as '1,00', and the * 1
        ' turns it into a number before it is summed.
        DataGridView2.Rows(IVA).Cells(0).Value = (DataGridView2.Rows(IVA).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(IVA).Cells(2).Value = DataGridView2.Rows(IVA).Cells(2).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
        DataGridView2.Rows(IVA).Cells(3).Value = ((DataGridView2.Rows(IVA).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)

        ' DataGridView3 keeps one grand total across all rates: column 0 sums cell 7 and column 1
        ' sums cell 8.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

    End Sub

    ''' <summary>
    ''' Builds one DataGridView1 row: cells 0 to 4 copy Misura, quantity, ComboBox5, TextBox11 and
    ''' price, cell 6 the rate, cell 7 the amount subtracted, cell 5 quantity times price and cell 8
    ''' the result after the rate.
    ''' </summary>
    Private Sub inserisciriga()
        ' Any failure while building the row shows a message and appends one line to Error.log in
        ' the application folder. The row added by Rows.Add is taken away again.
        On Error GoTo errore
        Dim spazio
        ' Remembered so the error path removes a row only if Rows.Add actually added one.
        Dim righePrima As Integer = DataGridView1.Rows.Count

        DataGridView1.Rows.Add(1)
        ' A price with exactly one comma is kept as typed; otherwise ',00' is appended, so '5' is
        ' stored as '5,00' and '5,5' stays '5,5'.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            spazio = ""
        Else
            spazio = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & spazio
        ' An 'Esente' row gets rate 0 and locks ComboBox6. Setting ARTIVA to 1 keeps the extra
        ' controls visible in ComboBox3_SelectedIndexChanged.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            spazio = ""
        Else
            spazio = ",00"
        End If
        ' TextBox14 is converted to a number and back to text before the suffix is added, so '2'
        ' becomes '2,00'.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = TextBox14.Text * 1 & spazio
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Worked example: quantity 3, price '2,50', TextBox14 '1' and rate '10' give cell 5 = 7.5,
        ' cell 7 = '1,00', sconto = 6.5 and cell 8 = 6.5 + 0.65 = 7.15.
        Dim sconto As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = sconto + sconto * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)

        Exit Sub
        '--------
errore:
        If Err.Number <> 0 Then
            ' Only the row added by this call is removed, so earlier rows and the totals built
            ' from them stay as they were.
            If DataGridView1.Rows.Count > righePrima Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Empties the six entry fields. The TextChanged handlers of the text boxes then find empty
    ''' fields and disable Button5 until new values are entered.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

End Class
