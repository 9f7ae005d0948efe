' Handles the order-line entry area of the form. Key filters keep the quantity and amount boxes to
' digits, backspace and comma, and Leave handlers reject values with more than one comma. Every
' change to a line field re-checks whether Button5 may be enabled: all fields must be filled and
' TextBox14 must not exceed TextBox12 times TextBox10. riempiMisura and riempiPagamento fill
' ComboBox2 and ComboBox4 from MySQL through the shared objConnection, opening it if needed and
' always closing it afterwards. Clicking Button5 calls inserisciriga, and only when the grid
' gained a row does it refresh totals and pad decimals with sistemadecimali.
Imports System.IO

Imports MySql.Data.MySqlClient

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marking every character key as handled blocks typing, so this combo's text changes only by
    ''' picking an item. ComboBox2 and ComboBox1 below do the same.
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
    ''' Button6 is enabled only when the grid already holds at least one row and a payment is chosen
    ''' in ComboBox4. Both operands of And are always evaluated.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Toggling CheckBox1 reloads the client data through riempidaticlienti, the same call the
    ''' ComboBox1 selection makes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()

    End Sub


    ''' <summary>
    ''' Fills ComboBox2 in two passes: the first counts the Misura rows, the second reads Nome
    ''' values until that count is reached. If the count is zero, the list stays empty.
    ''' </summary>
    Private Sub riempiMisura()

        ' Any runtime error jumps to errore. There the connection is closed, a message box is
        ' shown, and a line is appended to Error.log.
        On Error GoTo errore

        ComboBox2.Items.Clear()

        ' The shared connection is opened only if it is closed, but it is closed again at the end
        ' whatever its state on entry. A caller that held it open must not expect it to stay open.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim result As Integer


        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(strSQL, objConnection)

        ' The reader must be closed before objCommand2 runs, because a connection can have only
        ' one open MySqlDataReader at a time.
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        result = objReader(0)
        objReader.Close()

        If result > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim objCommand2 As MySqlCommand = New MySqlCommand(strSQL, objConnection)

            Dim objReader2 As MySqlDataReader = objCommand2.ExecuteReader()

            For i = 0 To result - 1
                objReader2.Read()
                ComboBox2.Items.Add(objReader2(0))
            Next
            objReader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A normal run also falls through to this label. Err.Number is then 0, so nothing is reported.
errore:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each entry reads day/month/year, then " Ora:" with hour and minute, then the error
            ' number, Erl, the form name and the description. The file is created on first use in
            ' the startup folder.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, for the Pagamento table. It feeds ComboBox4,
    ''' whose text the Button6 rules test.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo errore

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim result As Integer


        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(strSQL, objConnection)

        objReader = objCommand.ExecuteReader()
        objReader.Read()
        result = objReader(0)
        objReader.Close()

        If result > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim objCommand2 As MySqlCommand = New MySqlCommand(strSQL, objConnection)

            Dim objReader2 As MySqlDataReader = objCommand2.ExecuteReader()

            For i = 0 To result - 1
                objReader2.Read()
                ComboBox4.Items.Add(objReader2(0))
            Next
            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:

        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Lets through digits, backspace (code 8) and comma (code 44), and drops everything else. For
    ''' example, "." and "-" are rejected, so decimals must use a comma.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8) And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Split on the comma gives an upper bound equal to the number of commas. For example, "1,2,3"
    ''' gives 2, which is more than 1, so the box is cleared and the user is warned; "1,5" passes.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim lines As String = TextBox10.Text
        Dim strsplit As Object = Split(lines, ",")
        Dim ubSplit As Integer = UBound(strsplit)
        If ubSplit > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

        ' Under On Error Resume Next, a failed conversion of an empty or malformed box skips only
        ' that assignment and leaves the local at 0. The emptiness tests below, and for TextBox14
        ' the number test, then keep Button5 disabled.
        On Error Resume Next

        Dim totaleparziale As Double
        Dim totaleparzialebarra As Double
        totaleparziale = TextBox14.Text * 1
        ' The upper bound for TextBox14 is TextBox12 times TextBox10. With a comma-decimal
        ' culture, 2,50 and 4 give 10, so any TextBox14 value up to 10 satisfies the last
        ' condition.
        totaleparzialebarra = TextBox12.Text * 1 * TextBox10.Text

        ' All eight conditions must hold. TextBox11, ComboBox2 and ComboBox3 count only as
        ' non-empty, while TextBox14 must also be numeric.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And totaleparziale <= totaleparzialebarra Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If

    End Sub


    ''' <summary>
    ''' TextBox11 enters the Button5 rule only through its emptiness test. Its handler still
    ''' recomputes the whole rule so the button follows every field change.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

        On Error Resume Next

        Dim totaleparziale As Double
        Dim totaleparzialebarra As Double
        totaleparziale = TextBox14.Text * 1
        totaleparzialebarra = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And totaleparziale <= totaleparzialebarra Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8) And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox10, an empty or multi-comma value is reset to the placeholder "0,00" instead
    ''' of being blanked.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim lines As String = TextBox12.Text
        Dim strsplit As Object = Split(lines, ",")
        Dim ubSplit As Integer = UBound(strsplit)
        If ubSplit > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the box only when it holds the exact placeholder "0,00", so the user can
    ''' type a new amount without deleting it first. Any other text is kept.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

        On Error Resume Next

        Dim totaleparziale As Double
        Dim totaleparzialebarra As Double
        totaleparziale = TextBox14.Text * 1
        ' When TextBox14 has text, this repeats the conversion above without the multiplication,
        ' giving the same value.
        If TextBox14.Text <> "" Then
            totaleparziale = TextBox14.Text
        End If
        totaleparzialebarra = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And totaleparziale <= totaleparzialebarra Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 needs an amount in TextBox12 and a chosen ComboBox3 value other than "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8) And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same reset-to-"0,00" rule as TextBox12.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim lines As String = TextBox14.Text
        Dim strsplit As Object = Split(lines, ",")
        Dim ubSplit As Integer = UBound(strsplit)
        If ubSplit > 1 Then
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

        Dim totaleparziale As Double
        Dim totaleparzialebarra As Double
        totaleparziale = TextBox14.Text * 1
        totaleparzialebarra = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And totaleparziale <= totaleparzialebarra Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Same bound as the text handlers: TextBox12 times TextBox10.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next

        Dim totaleparziale As Double
        Dim totaleparzialebarra As Double
        ' An empty TextBox14 makes this conversion fail, so the local stays 0. The emptiness test
        ' below still keeps Button5 disabled.
        totaleparziale = TextBox14.Text
        totaleparzialebarra = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And totaleparziale <= totaleparzialebarra Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Same bound as the text handlers: TextBox12 times TextBox10.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        On Error Resume Next

        Dim totaleparziale As Double
        Dim totaleparzialebarra As Double
        totaleparziale = TextBox14.Text
        totaleparzialebarra = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And totaleparziale <= totaleparzialebarra Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If

        ' The value "0" shows ComboBox6, TextBox13 and their two labels. Any other value hides
        ' them only when ARTIVA is 0; otherwise they keep their current visibility.
        If ComboBox3.Text = "0" Then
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

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' And binds tighter than Or, so this reads (Button3 enabled And ComboBox4 filled) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 filled). For example, text in TextBox20
        ' alone enables Button6.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If

        ' The row count taken before inserisciriga shows whether a row was added. If it was not,
        ' the method exits before the totals and decimal formatting, which assume the last row is
        ' the new line.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count = righe Then Exit Sub

        aggiornatotali()

        sistemadecimali()

        ' Button2 is hidden once a line has actually been added.
        Button2.Visible = False

    End Sub
    ''' <summary>
    ''' Pads amounts to two decimals after a comma, acting on cells 4, 5, 7 and 8 of the last
    ''' DataGridView1 row, some DataGridView2 cells and the first DataGridView3 row. With exactly
    ''' one comma: "10,1" becomes "10,10", "10," becomes "10,00", and "10,12" or "10,123" stay as
    ''' they are. With no comma, or with several, ",00" is appended, so "10" becomes "10,00".
    ''' </summary>
    Private Sub sistemadecimali()


        Dim decimali As Object = ""
        Dim appoggio As String

        ' The last row is taken to be the row inserisciriga just added. Button5_Click calls this
        ' only after the row count grew.
        appoggio = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(appoggio, ",")) = 1 Then
            ''' caso 10 - 10,1 - 10,12


            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                '''  mettere alla fine 0 ES: 10,1

                decimali = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                ''' mettere alla fine 00 es 10,

                decimali = "00"
            Else
                ''' 10,10 niente
                decimali = ""
            End If

        Else
            ''' ,00

            decimali = ",00"

        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = appoggio & decimali



        appoggio = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        decimali = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            ''' caso 10 - 10,1 - 10,12


            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                '''  mettere alla fine 0 ES: 10,1

                decimali = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                ''' mettere alla fine 00 es 10,

                decimali = "00"
            Else
                ''' 10,10 niente
                decimali = ""
            End If

        Else
            ''' ,00

            decimali = ",00"

        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = appoggio & decimali

        appoggio = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        decimali = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            ''' caso 10 - 10,1 - 10,12


            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                '''  mettere alla fine 0 ES: 10,1

                decimali = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                ''' mettere alla fine 00 es 10,

                decimali = "00"
            Else
                ''' 10,10 niente
                decimali = ""
            End If

        Else
            ''' ,00

            decimali = ",00"

        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = appoggio & decimali


        appoggio = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        decimali = ""
        If UBound(Split(appoggio, ",")) = 1 Then
            ''' caso 10 - 10,1 - 10,12


            If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                '''  mettere alla fine 0 ES: 10,1

                decimali = "0"
            ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                ''' mettere alla fine 00 es 10,

                decimali = "00"
            Else
                ''' 10,10 niente
                decimali = ""
            End If

        Else
            ''' ,00

            decimali = ",00"

        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = appoggio & decimali


        ''' mettere a posto decimali datagrid2

        appoggio = ""

        ' Covers rows 0 to 3 and columns 0, 2 and 3, skipping column 1. DataGridView2 must
        ' therefore have at least four rows and four columns.
        For t = 0 To 3
            For a = 0 To 3
                If Not a = 1 Then

                    appoggio = DataGridView2.Rows(t).Cells(a).Value
                    decimali = ""

                    If UBound(Split(appoggio, ",")) = 1 Then
                        ''' caso 10 - 10,1 - 10,12


                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            '''  mettere alla fine 0 ES: 10,1

                            decimali = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            ''' mettere alla fine 00 es 10,

                            decimali = "00"
                        Else
                            ''' 10,10 niente
                            decimali = ""
                        End If

                    Else
                        ''' ,00

                        decimali = ",00"

                    End If

                    DataGridView2.Rows(t).Cells(a).Value = appoggio & decimali


                End If
            Next
        Next


        ''' mettere a posto decimali datagrid3
        appoggio = ""

        ' Only cells 0 and 1 of the first DataGridView3 row are padded.
        For a = 0 To 1


            appoggio = DataGridView3.Rows(0).Cells(a).Value
            decimali = ""

            If UBound(Split(appoggio, ",")) = 1 Then
                ''' caso 10 - 10,1 - 10,12


                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    '''  mettere alla fine 0 ES: 10,1

                    decimali = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    ''' mettere alla fine 00 es 10,

                    decimali = "00"
                Else
                    ''' 10,10 niente
                    decimali = ""
                End If

            Else
                ''' ,00

                decimali = ",00"

            End If

            DataGridView3.Rows(0).Cells(a).Value = appoggio & decimali

        Next

    End Sub


End Class
