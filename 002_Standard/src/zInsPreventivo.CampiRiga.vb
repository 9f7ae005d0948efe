' Handles the row-entry part of the form. It fills ComboBox2 from the Misura table and ComboBox4
' from the Pagamento table over the shared objConnection, and limits the price, quantity and
' discount boxes to digits, backspace and comma. After every field change it works out again which
' buttons are enabled. Most change handlers repeat the same test: Button5 is enabled only when the
' six required fields are non-empty and the discount in TextBox14 is not above TextBox12 ×
' TextBox10. Clicking Button5 runs inserisciriga, aggiornatotali and sistemadecimali in that
' order, and the last of these pads grid amounts to two comma decimals.
Imports MySql.Data.MySqlClient

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button


    ''' <summary>
    ''' Marking every key press handled keeps ComboBox3 selection-only, so its text always comes
    ''' from the list that the Button4 and Button5 checks compare against.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same rule for ComboBox2, which riempiMisura fills from the Misura table.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub


    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

    End Sub

    ''' <summary>
    ''' ComboBox1's SelectedIndexChanged is what enables Button3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModCliente.Show()
    End Sub

    ''' <summary>
    ''' After reloading through riempidaticlienti, Button6 is enabled only when DataGridView1
    ''' already has at least one row and ComboBox4 has text; for example two rows with a ComboBox4
    ''' choice enable it, while an empty grid disables it.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        If Me.DataGridView1.RowCount > 0 And Me.ComboBox4.Text <> "" Then
            Me.Button6.Enabled = True

        Else
            Me.Button6.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Toggling CheckBox1 reruns the same reload that a new ComboBox1 selection triggers.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Loads the Nome column of Misura into ComboBox2 in two passes: a count query, then a read of
    ''' exactly that many rows. The count reader is closed before the second ExecuteReader because a
    ''' MySqlConnection allows only one open data reader at a time.
    ''' </summary>
    Private Sub riempiMisura()
        ' Any runtime error jumps to errore, which closes the connection, shows a message and
        ' appends a line to Error.log next to the executable.
        On Error GoTo errore
        ' Clearing first keeps repeated calls from adding the same names twice.
        ComboBox2.Items.Clear()

        ' The connection is opened here only if it is closed, but it is closed again at the end
        ' either way, so callers cannot count on it staying open after this returns.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim query As String
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader

        Dim numero As Integer
        query = "SELECT count(*) FROM Misura "
        cmd = New MySqlCommand(query, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        numero = dr(0)
        dr.Close()
        ' With a count of zero the second query is skipped and ComboBox2 stays empty.
        If numero > 0 Then
            query = "SELECT Nome FROM Misura "
            Dim comando As MySqlCommand = New MySqlCommand(query, objConnection)
            Dim daQuery As MySqlDataReader
            daQuery = comando.ExecuteReader()
            ' The loop runs exactly numero times; for a count of 3, i goes from 0 to 2 and adds
            ' three names in the order the server returns them, since the query has no ORDER BY.
            For i = 0 To numero - 1
                daQuery.Read()
                ComboBox2.Items.Add(daQuery(0))
            Next

            daQuery.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both by the error jump and by falling through on success; on success Err.Number is 0, so
' nothing further happens.
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Hour and minute are not zero-padded, so 9:05 is logged as "Ora:9:5".
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " " & "in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Same two-pass load for the Nome column of Pagamento into ComboBox4, whose text is one of the
    ''' conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errore
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim query As String
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader

        Dim numero As Integer
        query = "SELECT count(*) FROM Pagamento "
        cmd = New MySqlCommand(query, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        numero = dr(0)
        dr.Close()
        If numero > 0 Then
            query = "SELECT Nome FROM Pagamento "
            Dim comando As MySqlCommand = New MySqlCommand(query, objConnection)
            Dim daQuery As MySqlDataReader
            daQuery = comando.ExecuteReader()
            For i = 0 To numero - 1
                daQuery.Read()
                ComboBox4.Items.Add(daQuery(0))
            Next

            daQuery.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " " & "in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else

        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Character 8 is backspace and 44 is the comma, the decimal separator used throughout the
        ' form; IsNumeric is true for a single digit, so a dot or a letter is rejected.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""

        End If

        ' Split on "," returns an array whose UBound equals the number of commas: "1,5" gives 1
        ' and is kept, while "1,2,3" gives 2 and clears the box.
        Dim n() As String
        n = Split(TextBox10.Text, ",")
        Dim n1 As Integer
        n1 = UBound(n)
        If n1 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")

        End If
    End Sub

    ''' <summary>
    ''' The discount and total are converted with the current culture, so "10,5" reads as 10.5 where
    ''' the comma is the decimal separator. Under On Error Resume Next a failed conversion, such as
    ''' an empty box, leaves the Double at 0 and the non-empty checks decide. For example, price
    ''' 10,5, quantity 2 and discount 25 give Totale 21, and because 25 &gt; 21 Button5 stays
    ''' disabled.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim ScontoInput As Double = TextBox14.Text * 1
        Dim Totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ScontoInput <= Totale Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 is only required to be non-empty; its value takes no part in the arithmetic.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim ScontoInput As Double = TextBox14.Text * 1
        Dim Totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ScontoInput <= Totale Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Leaving the price empty restores the "0,00" placeholder, and more than one comma resets it
    ''' to "0,00" as well.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            Me.TextBox12.Text = "0,00"

        End If

        Dim n() As String
        n = Split(TextBox12.Text, ",")
        Dim n1 As Integer
        n1 = UBound(n)
        If n1 > 1 Then
            Me.TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")

        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" placeholder so typing starts from empty; Leave puts it back if
    ''' nothing is entered.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If Me.TextBox12.Text = "0,00" Then Me.TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim ScontoInput As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            ScontoInput = TextBox14.Text

        End If

        Dim Totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ScontoInput <= Totale Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If

        ' Button4 needs a price and a ComboBox3 value other than "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True

        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same rule as the price box: empty becomes "0,00", and two or more commas reset to "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"


        End If

        Dim n() As String
        n = Split(TextBox14.Text, ",")
        Dim n1 As Integer
        n1 = UBound(n)
        If n1 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")

        End If
    End Sub

    ''' <summary>
    ''' Clears the placeholder on click, just as the price box does.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim ScontoInput As Double = TextBox14.Text * 1

        Dim Totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ScontoInput <= Totale Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If
        ' Button9 needs a discount above 0 and below 100.01: 100 enables it, while 0 and 100,01
        ' disable it.
        If ScontoInput > 0 And ScontoInput < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim ScontoInput As Double = CType(TextBox14.Text, Double)

        Dim Totale As Double = TextBox12.Text * 1 * TextBox10.Text

        ' Here the discount is compared with the price in TextBox12 times the quantity.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ScontoInput <= Totale Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Also reruns the Button5 test and the Button4 test, since both depend on ComboBox3.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim ScontoInput As Double = TextBox14.Text

        Dim Totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ScontoInput <= Totale Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If
        ' Only the exact text "0" shows ComboBox6, TextBox13, Label17 and Label18. Any other value
        ' hides them only when ARTIVA is 0; otherwise they keep their current visibility.
        If ComboBox3.Text = "0" Then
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

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True

        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 needs Button3 enabled, which follows from a ComboBox1 selection, plus a
        ' ComboBox4 value.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True

        Else
            Button6.Enabled = False
        End If
        ' sistemadecimali formats the last row of DataGridView1 and fixed cells of DataGridView2
        ' and DataGridView3, so it runs after the two calls before it to format whatever they left
        ' in those grids.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads a comma-decimal string to two decimals using the comma count from Split and the comma's
    ''' position. Without a comma it appends ",00" ("12" gives "12,00"). With one digit after the
    ''' comma it appends "0" ("12,5" gives "12,50"), and with a trailing comma it appends "00"
    ''' ("12," gives "12,00"). Two or more decimals are left as they are, so "12,345" is unchanged.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim comma As Object
        Dim cifra1 As String
        comma = ""
        ' Columns 4, 5, 7 and 8 of the last row get the same treatment. DataGridView1 must have at
        ' least one row, because Count - 1 would otherwise be -1 and this method has no error
        ' handler.
        cifra1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim k1 As Object
        k1 = Split(cifra1, ",")
        Dim n As Integer
        n = UBound(k1)
        If n = 1 Then
            If cifra1.LastIndexOf(",") = cifra1.Length - 2 Then
                comma = "0"
            ElseIf cifra1.LastIndexOf(",") = cifra1.Length - 1 Then
                comma = "00"
            Else
                comma = ""
            End If
        Else
            comma = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = cifra1 & comma

        cifra1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        comma = ""
        k1 = Split(cifra1, ",")

        n = UBound(k1)
        If n = 1 Then
            If cifra1.LastIndexOf(",") = cifra1.Length - 2 Then
                comma = "0"
            ElseIf cifra1.LastIndexOf(",") = cifra1.Length - 1 Then
                comma = "00"
            Else
                comma = ""
            End If
        Else
            comma = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = cifra1 & comma

        cifra1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        comma = ""
        k1 = Split(cifra1, ",")

        n = UBound(k1)
        If n = 1 Then
            If cifra1.LastIndexOf(",") = cifra1.Length - 2 Then
                comma = "0"
            ElseIf cifra1.LastIndexOf(",") = cifra1.Length - 1 Then
                comma = "00"
            Else
                comma = ""
            End If
        Else
            comma = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = cifra1 & comma

        cifra1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        comma = ""
        k1 = Split(cifra1, ",")

        n = UBound(k1)
        If n = 1 Then
            If cifra1.LastIndexOf(",") = cifra1.Length - 2 Then
                comma = "0"
            ElseIf cifra1.LastIndexOf(",") = cifra1.Length - 1 Then
                comma = "00"
            Else
                comma = ""
            End If
        Else
            comma = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = cifra1 & comma

        cifra1 = ""
        ' Covers rows 0 to 3 and columns 0, 2 and 3 of DataGridView2, skipping column 1, so that
        ' grid must have at least four rows and four columns.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    cifra1 = DataGridView2.Rows(i).Cells(j).Value
                    comma = ""
                    k1 = Split(cifra1, ",")

                    n = UBound(k1)
                    If n = 1 Then
                        If cifra1.LastIndexOf(",") = cifra1.Length - 2 Then
                            comma = "0"
                        ElseIf cifra1.LastIndexOf(",") = cifra1.Length - 1 Then
                            comma = "00"
                        Else
                            comma = ""
                        End If
                    Else
                        comma = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = cifra1 & comma

                End If
            Next
        Next

        cifra1 = ""
        ' Only the first two cells of DataGridView3's first row are padded.
        For i = 0 To 1
            cifra1 = DataGridView3.Rows(0).Cells(i).Value
            comma = ""
            k1 = Split(cifra1, ",")

            n = UBound(k1)
            If n = 1 Then
                If cifra1.LastIndexOf(",") = cifra1.Length - 2 Then
                    comma = "0"
                ElseIf cifra1.LastIndexOf(",") = cifra1.Length - 1 Then
                    comma = "00"
                Else
                    comma = ""
                End If
            Else
                comma = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = cifra1 & comma
        Next
    End Sub
End Class
