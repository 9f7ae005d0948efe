' Handles the line-entry part of the receipt form: it limits what can be typed into the numeric
' text boxes and combo boxes, loads the Misura and Pagamento names from the database into
' ComboBox2 and ComboBox4, and decides when Button5 and Button6 can be used. Every change to
' TextBox10, TextBox11, TextBox12, TextBox14, ComboBox2 or ComboBox3 re-checks the same rule for
' enabling Button5. Clicking Button5 adds a row to DataGridView1 through inserisciriga.
' aggiornatotali then adds that last row into the ComboBox3 category row of DataGridView2 and into
' the single totals row of DataGridView3. The two loaders share objConnection: they open it if
' closed and close it again on both the success path and the error path.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key press is discarded, so ComboBox3 (and likewise ComboBox2 and ComboBox1 below) can
    ''' only take a value picked from its list, never typed text.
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
    ''' Runs after a customer choice. It enables Button3 and reloads the customer data through
    ''' riempidaticlienti. Button6 is enabled only when DataGridView1 already has at least one row
    ''' and ComboBox4 has a value.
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
    ''' Refills ComboBox2 with the Nome column of Misura. It runs two queries: first a count, then
    ''' the names.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo erroredelete
        ComboBox2.Items.Clear()
        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()
        ' The count sets how many rows the second reader is read for. A count of zero leaves
        ' ComboBox2 empty after the Clear above.
        Dim strsql2 As String = "SELECT count(*) FROM Misura "
        Dim objcmd2 As New OleDbCommand(strsql2, objConnection)

        Dim objReader22 As OleDbDataReader
        objReader22 = objcmd2.ExecuteReader
        objReader22.Read()

        Dim table1Records11 As Integer

        table1Records11 = objReader22(0)
        objReader22.Close()

        If (table1Records11 <= 0) Then
        Else
            strsql2 = "SELECT Nome FROM Misura "
            Dim objcmd23 As New OleDbCommand(strsql2, objConnection)
            Dim objReader23 As OleDbDataReader
            objReader23 = objcmd23.ExecuteReader
            ' Reads exactly as many rows as the count returned. The result of Read is not checked.
            For x = 0 To table1Records11 - 1
                objReader23.Read()
                ComboBox2.Items.Add(objReader23(0))
            Next
            objReader23.Close()
        End If
        ' Closed here on the success path, and in the handler below on the error path.
        If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
' Reached by falling through after success as well as by the jump on error. Err.Number of zero
' tells the two apart, so the success path exits without a message.
erroredelete:
        If Err.Number <> 0 Then
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore." _
           )
            ' Appends one line to Error.log in the application's startup folder with
            ' day/month/year and hour:minute, the error number, Err.Erl and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same two-query pattern as riempiMisura, but it fills ComboBox4 from the Nome column of
    ''' Pagamento, with the same error handling and closing of the connection.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo erroredelete
        ComboBox4.Items.Clear()
        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()
        Dim strsql2 As String = "SELECT count(*) FROM Pagamento "
        Dim objcmd2 As New OleDbCommand(strsql2, objConnection)

        Dim objReader22 As OleDbDataReader
        objReader22 = objcmd2.ExecuteReader
        objReader22.Read()

        Dim table1Records11 As Integer

        table1Records11 = objReader22(0)
        objReader22.Close()

        If (table1Records11 <= 0) Then
        Else
            strsql2 = "SELECT Nome FROM Pagamento "
            Dim objcmd23 As New OleDbCommand(strsql2, objConnection)
            Dim objReader23 As OleDbDataReader
            objReader23 = objcmd23.ExecuteReader
            For x = 0 To table1Records11 - 1
                objReader23.Read()
                ComboBox4.Items.Add(objReader23(0))
            Next
            objReader23.Close()
        End If
        If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
erroredelete:
        If Err.Number <> 0 Then
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore." _
           )
            File.AppendAllText(Application.StartupPath & "\Error.log", "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (Chr(8)) and the comma (Chr(44)), so the comma is the
    ''' only decimal separator that can be typed. IsNumeric is tested on the single typed character.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = Chr(8) And Not e.KeyChar = Chr(44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim conteggio As String()
        ' Split returns one more piece than there are commas, so UBound above 1 means two or more
        ' commas. For example, "1,2,3" gives UBound 2 and is cleared, while "1,5" gives 1 and is
        ' kept.
        conteggio = Split(TextBox10.Text, ",")
        Dim array1 As Integer
        array1 = UBound(conteggio)
        If array1 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' If a field is empty or not numeric, the conversion raises an error and Resume Next skips
        ' the initialisation, leaving the Double at 0. The empty-text checks in the condition
        ' still keep Button5 disabled in that case.
        On Error Resume Next
        Dim prezzo As Double = 1 * TextBox14.Text
        Dim prezzoscontato As Double = 1 * TextBox12.Text * TextBox10.Text
        ' Button5 needs all four text boxes filled, both ComboBox2 and ComboBox3 chosen, and
        ' TextBox14 no larger than TextBox12 times TextBox10. Example: with TextBox12 "2,50" and
        ' TextBox10 "3", the product is 7,5. TextBox14 "7,00" enables Button5, and "8,00" disables
        ' it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= prezzoscontato Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox11 only takes part as a must-not-be-empty field. Its value is not used in the
    ''' comparison.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim prezzo As Double = 1 * TextBox14.Text
        Dim prezzoscontato As Double = 1 * TextBox12.Text * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= prezzoscontato Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = Chr(8) And Not e.KeyChar = Chr(44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox12.Leave
        ' A blank field is restored to "0,00", the same text that MouseClick below treats as a
        ' placeholder to wipe.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim conteggio As String()
        conteggio = Split(TextBox12.Text, ",")
        Dim array1 As Integer
        array1 = UBound(conteggio)
        If array1 > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clearing the "0,00" placeholder on click lets the user type a value without first
        ' deleting it. Any other text is left untouched.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim prezzo As Double = 1 * TextBox14.Text
        If TextBox14.Text <> "" Then prezzo = TextBox14.Text
        Dim prezzoscontato As Double = 1 * TextBox12.Text * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= prezzoscontato Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = Chr(8) And Not e.KeyChar = Chr(44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim conteggio As String()
        conteggio = Split(TextBox14.Text, ",")
        Dim array1 As Integer
        array1 = UBound(conteggio)
        If array1 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim prezzo As Double = 1 * TextBox14.Text
        Dim prezzoscontato As Double = 1 * TextBox12.Text * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= prezzoscontato Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Besides the key press, choosing a ComboBox2 item also triggers the Button5 check, because
    ''' the rule needs ComboBox2 to be non-empty.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text
        Dim prezzoscontato As Double = 1 * TextBox12.Text * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= prezzoscontato Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text
        Dim prezzoscontato As Double = 1 * TextBox12.Text * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= prezzoscontato Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Choosing "Esente" shows ComboBox6, TextBox13, Label17 and Label18. Any other choice
        ' hides them only when ARTIVA is 0; otherwise they keep their current visibility.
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
        ' Button6 follows Button3's enabled state, which ComboBox1_SelectedIndexChanged sets,
        ' together with a non-empty ComboBox4.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' inserisciriga must come before aggiornatotali, which reads the row it has just added; a
        ' line it could not add is not counted.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 to the running totals. Columns 5, 7 and 8 go into columns
    ''' 0, 2 and 3 of one DataGridView2 row, and columns 7 and 8 go into row 0 of DataGridView3. It
    ''' relies on the row it reads being the line just inserted.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo erroredelete
        Dim riga As Integer
        Dim riga1 As Integer = 0
        ' Picks the DataGridView2 row from ComboBox3: "Esente" gives row 0, "4" row 1, "10" row 2
        ' and "20" row 3. Any other text leaves riga1 at its initial 0, so it adds into the
        ' "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente"
                riga1 = 0
                riga = 0
            Case "4"
                riga1 = 1
                riga = 4
            Case "10"
                riga1 = 2
                riga = 10
            Case "20"
                riga1 = 3
                riga = 20
        End Select
        DataGridView2.Rows(riga1).Cells(0).Value = (DataGridView2.Rows(riga1).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the new cell by 1 converts it to a number, so + is arithmetic addition. For
        ' example, with ComboBox3 "4", a row-1 total of 10 plus a new value of 5 gives 15.
        DataGridView2.Rows(riga1).Cells(2).Value = DataGridView2.Rows(riga1).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(riga1).Cells(3).Value = (DataGridView2.Rows(riga1).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 keeps one totals row for all categories. It receives the same two values
        ' (columns 7 and 8) that went into the category row above.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' There is no connection to close here. On error the handler only shows the message and writes the
' log line, and any totals already updated before the failing step stay as they are.
erroredelete:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore." _
           )
            File.AppendAllText(Application.StartupPath & "\Error.log", "" & DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If
    End Sub
End Class
