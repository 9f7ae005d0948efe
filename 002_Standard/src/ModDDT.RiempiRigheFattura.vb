' Loads a saved DDT into the form and keeps its controls consistent. riempirighefattura and
' riempicampicliente both first resolve the DDT's ID from the number, year and numbering chosen in
' ComboBox7, ComboBox1 and ComboBox10. They then read its lines or its customer from ContenutoDDT
' and ClienteDDT over the shared objConnection, opening it when closed and closing it at the end.
' The line loader fills DataGridView1 and adds each line's amounts into the per-rate totals in
' DataGridView2 and the overall totals in DataGridView3. The remaining handlers enable buttons,
' set the header radio buttons, strip tax from a price and clamp the day typed for the chosen
' month.
Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every ContenutoDDT row of the selected DDT into DataGridView1, works out each row's
    ''' taxed total in column 8 and adds the row into the totals grids. Any runtime error jumps to
    ''' errore1, which closes the open readers and the connection, shows a message and appends a
    ''' line to Error.log. On success the same label is reached with Err.Number 0 and nothing more
    ''' runs.
    ''' </summary>
    Private Sub riempirighefattura()

        On Error GoTo errore1

        Dim da As Integer
        Dim i As Integer
        Dim sql As String
        Dim cmd As OleDb.OleDbCommand
        Dim Rs3 As OleDb.OleDbDataReader
        Dim A As Double
        Dim valata As Int32
        Dim aliquota As Int32
        Dim I_combo_registrocassa As Integer 'combo
        Dim Combo11 As Integer 'combo

        Dim cmd2 As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection

        ' If no DDT matches the three combo values, Read returns False and taking Rs2(0) raises an
        ' error that ends in the errore1 block.
        sql = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, objConnection)
        command.Parameters.AddWithValue("@Numero", Val(ComboBox7.Text))
        command.Parameters.AddWithValue("@Anno", Val(ComboBox1.Text))
        command.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        ' Use ExecuteScalar when query only returns a single value,
        ' else use data reader.
        Dim Rs2 As OleDb.OleDbDataReader = command.ExecuteReader()
        Rs2.Read()
        Dim recordId As Integer = Rs2(0)
        Rs2.Close()


        ' The count decides both how many grid rows are added and how many times the reader below
        ' is advanced.
        sql = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & recordId & ""
        Dim comando As New OleDb.OleDbCommand(sql, objConnection)
        Dim Righe As OleDb.OleDbDataReader = comando.ExecuteReader
        Righe.Read()
        da = Righe(0)
        Righe.Close()
        If da > 0 Then
            ' Rows are written from index 0 onward, so DataGridView1 is expected to start empty;
            ' rows already present would be overwritten and the new blank rows left at the end.
            DataGridView1.Rows.Add(da)

            sql = "SELECT * FROM ContenutoDDT WHERE Fattura=" & recordId & ""

            cmd = New OleDb.OleDbCommand(sql, objConnection)

            Rs3 = cmd.ExecuteReader

            For i = 0 To da - 1 Step 1
                Rs3.Read()
                DataGridView1.Rows(i).Cells(0).Value = Rs3(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = Rs3(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = Rs3(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = Rs3(2).ToString
                ' Column 4 is the unit price rounded to two places and column 5 is quantity times
                ' price, so quantity 4 and price 2.5 give 10.
                A = Rs3(5).ToString
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(A, 2, MidpointRounding.AwayFromZero)
                A = Rs3(4) * Rs3(5)
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(A, 2, MidpointRounding.AwayFromZero)
                ' The stored rate is a fraction turned into a percentage, so 0.2 becomes 20; a
                ' zero rate is written as the text "0".
                If Rs3(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                Else
                    DataGridView1.Rows(i).Cells(6).Value = Rs3(6) * 100
                End If

                DataGridView1.Rows(i).Cells(7).Value = Rs3(7)
                A = (Rs3(4) * Rs3(5)) - Rs3(7) + ((Rs3(4) * Rs3(5)) - Rs3(7)) * Rs3(6)

                ' With a discount in column 7, the rate comes from a numeric match on column 6,
                ' and the discount is spread per unit before the rate is applied: price 10,
                ' discount 2, quantity 4 and rate 10 give (10 + (10 - 0.5) * 0.1) * 4 - 2 = 41.8.
                If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                    Dim TOTR As Double = DataGridView1.Rows(i).Cells(4).Value
                    Dim SCOR As Double = DataGridView1.Rows(i).Cells(7).Value
                    Dim QTAR As Double = DataGridView1.Rows(i).Cells(1).Value
                    Select Case DataGridView1.Rows(i).Cells(6).Value
                        Case 0
                            aliquota = 0
                        Case 4
                            aliquota = 4
                        Case 10
                            aliquota = 10
                        Case 20
                            aliquota = 20
                    End Select

                    Dim imponib As Double = Math.Round(TOTR * QTAR - SCOR, 2, MidpointRounding.AwayFromZero)
                    Dim impostra As Double = Math.Round(imponib * aliquota / 100, 2, MidpointRounding.AwayFromZero)
                    Dim detimponibl As Object = Math.Round((TOTR + (TOTR - SCOR / QTAR) * aliquota / 100) * QTAR - SCOR, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i).Cells(8).Value = detimponibl
                Else
                    ' Without a discount, column 8 is price plus tax, rounded, times quantity:
                    ' price 10, rate "20" and quantity 3 give 12 * 3 = 36. A rate of "0" matches
                    ' no case and stays at 0.
                    Combo11 = 0
                    Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                        Case "Esente"
                            Combo11 = 0
                        Case "4"
                            Combo11 = 4
                        Case "10"
                            Combo11 = 10
                        Case "20"
                            Combo11 = 20
                    End Select
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round(DataGridView1.Rows(i).Cells(4).Value + DataGridView1.Rows(i).Cells(4).Value * (Combo11 / 100) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                End If
                ' Maps the rate text to the DataGridView2 row that holds its totals, 0 to 3 for
                ' Esente, 4, 10 and 20; any other text, including "0", falls to row 0.
                I_combo_registrocassa = 0
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case "Esente"
                        I_combo_registrocassa = 0
                        valata = 0
                    Case "4"
                        I_combo_registrocassa = 1
                        valata = 4
                    Case "10"
                        I_combo_registrocassa = 2
                        valata = 10
                    Case "20"
                        I_combo_registrocassa = 3
                        valata = 20

                End Select
                ' Adds the line's gross amount, discount and taxed total into its rate row, and
                ' the discount and taxed total into the single row of DataGridView3. The sums
                ' build on whatever those cells already hold, so running this twice without
                ' clearing them counts each line twice.
                DataGridView2.Rows(I_combo_registrocassa).Cells(0).Value = (DataGridView2.Rows(I_combo_registrocassa).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                DataGridView2.Rows(I_combo_registrocassa).Cells(2).Value = DataGridView2.Rows(I_combo_registrocassa).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                DataGridView2.Rows(I_combo_registrocassa).Cells(3).Value = (DataGridView2.Rows(I_combo_registrocassa).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1
            Next
            Rs3.Close()
        End If

        ' Closing here pairs with the open at the start; the error block does the same on the
        ' failure path.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore1:
        ' Reached both by falling through and by the On Error jump; only a non-zero Err.Number
        ' means a failure.
        If Err.Number <> 0 Then
            If Rs2 IsNot Nothing AndAlso Not Rs2.IsClosed Then Rs2.Close()
            If Righe IsNot Nothing AndAlso Not Righe.IsClosed Then Righe.Close()
            If Rs3 IsNot Nothing AndAlso Not Rs3.IsClosed Then Rs3.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ''ESEGUO IL LOG SU FILE DEGLI ERRORI
            Dim fileErrori As String = Application.StartupPath & "\Error.log"
            ' Builds one log line of day/month/year, hour:minute, error number, Err.Erl, form name
            ' and description. Hour and minute are not padded, so 9:05 is written as 9:5.
            Dim testoErrore(17) As String
            testoErrore(0) = Date.Now.Day.ToString
            testoErrore(1) = "/"
            testoErrore(2) = Date.Now.Month.ToString
            testoErrore(3) = "/"
            testoErrore(4) = Date.Now.Year.ToString
            testoErrore(5) = " Ora:"
            testoErrore(6) = Date.Now.Hour
            testoErrore(7) = ":"
            testoErrore(8) = Date.Now.Minute
            testoErrore(9) = " - Error Number: "
            testoErrore(10) = Err.Number
            testoErrore(11) = " Line:"
            testoErrore(12) = Err.Erl
            testoErrore(13) = " in Form "
            testoErrore(14) = Me.Name.ToString()
            testoErrore(15) = " - Descrizione Tecnica: "
            testoErrore(16) = Err.Description
            testoErrore(17) = vbCrLf
            System.IO.File.AppendAllText(fileErrori, String.Concat(testoErrore))
        Else

        End If
    End Sub

    ''' <summary>
    ''' Fills the customer text boxes from the ClienteDDT row of the selected DDT. It uses the same
    ''' ID lookup, error handling and log format as riempirighefattura.
    ''' </summary>
    Private Sub riempicampicliente()

        On Error GoTo errore

        Dim cmd As OleDb.OleDbCommand
        Dim Rs As OleDb.OleDbDataReader
        Dim sql As String
        Dim cmd2 As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection

        sql = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, objConnection)
        command.Parameters.AddWithValue("@Numero", Val(ComboBox7.Text))
        command.Parameters.AddWithValue("@Anno", Val(ComboBox1.Text))
        command.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        ' Use ExecuteScalar when query only returns a single value,
        ' else use data reader.
        Dim Rs2 As OleDb.OleDbDataReader = command.ExecuteReader()
        Rs2.Read()
        Dim recordId As Integer = Rs2(0)
        Rs2.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The indexes below follow this SELECT list, so index 6 (Città) goes to TextBox3 and index
        ' 9 (Stato) to TextBox18; reordering the list means remapping every assignment.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & recordId & ""
        cmd = New OleDb.OleDbCommand(sql, objConnection)
        Rs = cmd.ExecuteReader
        Rs.Read()
        ' Setting TextBox20 and TextBox19 fires their TextChanged handlers, which run
        ' controlloradiobutton and may change the radio buttons.
        TextBox20.Text = Rs(0).ToString
        TextBox19.Text = Rs(1).ToString
        TextBox21.Text = Rs(2).ToString
        TextBox3.Text = Rs(6).ToString
        TextBox4.Text = Rs(3).ToString
        TextBox5.Text = Rs(4).ToString
        TextBox7.Text = Rs(5).ToString
        TextBox18.Text = Rs(9).ToString
        TextBox8.Text = Rs(7).ToString
        TextBox9.Text = Rs(8).ToString
        TextBox22.Text = Rs(10).ToString
        ' The radio choice is set after all text boxes so that the stored Intestazione value
        ' overrides what controlloradiobutton picked: "R" selects RadioButton1 and anything else
        ' selects RadioButton2.
        If Rs(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True

        End If
        Rs.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            If Rs2 IsNot Nothing AndAlso Not Rs2.IsClosed Then Rs2.Close()
            If Rs IsNot Nothing AndAlso Not Rs.IsClosed Then Rs.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ''ESEGUO IL LOG SU FILE DEGLI ERRORI
            Dim fileErrori As String = Application.StartupPath & "\Error.log"
            Dim testoErrore(17) As String
            testoErrore(0) = Date.Now.Day.ToString
            testoErrore(1) = "/"
            testoErrore(2) = Date.Now.Month.ToString
            testoErrore(3) = "/"
            testoErrore(4) = Date.Now.Year.ToString
            testoErrore(5) = " Ora:"
            testoErrore(6) = Date.Now.Hour
            testoErrore(7) = ":"
            testoErrore(8) = Date.Now.Minute
            testoErrore(9) = " - Error Number: "
            testoErrore(10) = Err.Number
            testoErrore(11) = " Line:"
            testoErrore(12) = Err.Erl
            testoErrore(13) = " in Form "
            testoErrore(14) = Me.Name.ToString()
            testoErrore(15) = " - Descrizione Tecnica: "
            testoErrore(16) = Err.Description
            testoErrore(17) = vbCrLf
            System.IO.File.AppendAllText(fileErrori, String.Concat(testoErrore))
        Else

        End If
    End Sub

    ''' <summary>
    ''' Refreshes the customer data, then enables Button6 only when DataGridView1 has rows and
    ''' ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Button3, which opens ModFornitore, is usable only while ComboBox8 has text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Me.Button3.Enabled = True
        Else
            Me.Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Shows the header choice only when TextBox20, TextBox19 and TextBox21 all have text. With
    ''' TextBox20 filled but TextBox19 or TextBox21 empty, the choice is hidden and forced to
    ''' RadioButton1; with TextBox20 empty it is hidden and forced to RadioButton2.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Treats TextBox12 as a price including tax and replaces it with the net price for the rate in
    ''' ComboBox3, so 120 with "20" becomes 120 / 1.2 = 100. Empty or non-numeric text leaves the
    ''' box unchanged, and a rate text matching no case divides by 1, only rounding the value.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox12.Text = "" Then Exit Sub
        Dim A As Double
        If Not Double.TryParse(TextBox12.Text, A) Then Exit Sub
        Dim Combo11 As Integer
        Dim B As String = ComboBox3.Text
        Select Case B
            Case "Esente"
                Combo11 = 0
            Case "4"
                Combo11 = 4
            Case "10"
                Combo11 = 10
            Case "20"
                Combo11 = 20
        End Select
        Dim D As Double
        D = A / (1 + (Combo11 / 100))

        Math.Round(D, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(D, 2, MidpointRounding.AwayFromZero)
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModFornitore.Show()

    End Sub

    ''' <summary>
    ''' Discards every typed key other than a digit or Backspace.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> CShort(Keys.Back) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Caps the day in TextBox1 by the month number in ComboBox9: 30 for months 4, 6, 9 and 11, 29
    ''' for month 2, and 31 otherwise, so month 4 with "31" becomes "30". Writing the capped value
    ''' raises TextChanged again, which then finds it within the limit and stops.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        If (Val(ComboBox9.Text) = 11 Or Val(ComboBox9.Text) = 9 Or Val(ComboBox9.Text) = 4 Or Val(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If Val(ComboBox9.Text) = 2 Then
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If TextBox1.Text > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the edit of the current DataGridView1 row. aggiornatotali is called for that row
    ''' with -1 before modificariga and without it after, so that order must be kept. Then Button2
    ''' is hidden and Button5 is re-checked.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' And binds tighter than Or, so Button6 is enabled when Button3 is enabled with ComboBox4
        ' filled, or TextBox20 is filled, or both TextBox21 and TextBox19 are filled.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then ''fornitore
            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If
        aggiornatotali(DataGridView1.CurrentRow.Index, -1)
        modificariga()
        aggiornatotali(DataGridView1.CurrentRow.Index)

        Button2.Visible = False

        Dim totalerigar As Double
        ' From here a failed conversion skips its line and leaves the variable at 0, so empty
        ' boxes yield zero totals instead of an error.
        On Error Resume Next
        totalerigar = TextBox14.Text * 1
        Dim imponibile As Double
        imponibile = TextBox12.Text * 1 * TextBox10.Text

        ' Button5 is enabled only when all fields are filled and TextBox14 does not exceed
        ' TextBox12 times TextBox10. With 5 and 3 the limit is 15, so 12 enables the button and 16
        ' does not.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totalerigar <= imponibile Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
End Class
