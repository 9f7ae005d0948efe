' Loads an invoice's customer data into this form and keeps the customer area, the line totals and
' the number formatting in step. riempicampicliente reads the invoice ID from FattureR by number
' and year, then reads the customer row for that ID and copies it into the text boxes and the
' RadioButton1/RadioButton2 pair. The TextBox20/TextBox19 handlers and controlloradiobutton show
' the radio buttons, PictureBox3 and the labels only when TextBox20, TextBox19 and TextBox21 are
' all filled; otherwise they hide them and force one choice. After a line edit, Button2_Click
' calls aggiornatotaliMOD to add the current row's amounts into the per-rate totals in
' DataGridView2 and the grand totals in DataGridView3, then calls sistemadecimaliMOD to pad every
' shown amount to two comma decimals as text. Other handlers enable Button3, Button5 and Button6,
' remove the rate from a price, and cap the day typed for the month.
Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown and hidden together with the radio buttons by the TextBox20 and TextBox19 handlers.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Rewrites each amount cell as text with two decimals after a comma, for row riga of
    ''' DataGridView1 and for the fixed total cells of DataGridView2 and DataGridView3. Only a comma
    ''' counts as a decimal separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim decimali As String = ""

        Dim StringaDaEsaminare As String = CType(DataGridView1.Rows(riga).Cells(4).Value, String) 'stringa da esaminare prezzo
        ' Exactly one comma: "12,5" gets "0" and becomes "12,50", "12," gets "00" and becomes
        ' "12,00", and "12,50" or "12,345" are left unchanged.
        If UBound(Split(StringaDaEsaminare, ",")) = 1 Then
            If StringaDaEsaminare.LastIndexOf(",") = StringaDaEsaminare.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare.LastIndexOf(",") = StringaDaEsaminare.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            ' Reached with no comma ("12" becomes "12,00") and also with two or more commas. An
            ' empty or null cell splits to a single empty element, so it becomes ",00".
            decimali = ",00"
        End If
        ' The cell now holds a String, whatever type it held before.
        DataGridView1.Rows(riga).Cells(4).Value = StringaDaEsaminare & decimali

        Dim StringaDaEsaminare1 As String = CType(DataGridView1.Rows(riga).Cells(5).Value, String) 'stringa da esaminare quantitai ordinata
        decimali = ""
        If UBound(Split(StringaDaEsaminare1, ",")) = 1 Then
            If StringaDaEsaminare1.LastIndexOf(",") = StringaDaEsaminare1.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare1.LastIndexOf(",") = StringaDaEsaminare1.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = StringaDaEsaminare1 & decimali

        Dim StringaDaEsaminare2 As String = CType(DataGridView1.Rows(riga).Cells(7).Value, String) 'stringa da esaminare sconto
        decimali = ""
        If UBound(Split(StringaDaEsaminare2, ",")) = 1 Then
            If StringaDaEsaminare2.LastIndexOf(",") = StringaDaEsaminare2.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare2.LastIndexOf(",") = StringaDaEsaminare2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = StringaDaEsaminare2 & decimali

        Dim StringaDaEsaminare3 As String = CType(DataGridView1.Rows(riga).Cells(8).Value, String) 'stringa da esaminare totale
        decimali = ""
        If UBound(Split(StringaDaEsaminare3, ",")) = 1 Then
            If StringaDaEsaminare3.LastIndexOf(",") = StringaDaEsaminare3.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare3.LastIndexOf(",") = StringaDaEsaminare3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = StringaDaEsaminare3 & decimali

        Dim StringaDaEsaminareA As String = ""
        ' DataGridView2 is taken to have at least four rows, one for each rate in
        ' aggiornatotaliMOD; column 1 is skipped, so only columns 0, 2 and 3 are padded.
        For a As Integer = 0 To 3
            For b As Integer = 0 To 3
                If b <> 1 Then
                    StringaDaEsaminareA = CType(DataGridView2.Rows(a).Cells(b).Value, String) 'datagridview 2
                    decimali = ""
                    If UBound(Split(StringaDaEsaminareA, ",")) = 1 Then
                        If StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 2 Then
                            decimali = "0"
                        ElseIf StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(a).Cells(b).Value = StringaDaEsaminareA & decimali
                End If
            Next
        Next
        StringaDaEsaminareA = ""
        ' Only row 0, cells 0 and 1, of DataGridView3 are padded; these are the two cells that
        ' aggiornatotaliMOD adds into.
        For a As Integer = 0 To 1
            StringaDaEsaminareA = CType(DataGridView3.Rows(0).Cells(a).Value, String) 'datagridview 3
            decimali = ""
            If UBound(Split(StringaDaEsaminareA, ",")) = 1 Then
                If StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 2 Then
                    decimali = "0"
                ElseIf StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(a).Value = StringaDaEsaminareA & decimali
        Next
    End Sub
    ''' <summary>
    ''' Fills the customer fields for the invoice chosen by ComboBox7 (number) and ComboBox1 (year).
    ''' Any failure, including a non-numeric combo text or a missing row, jumps to ErHand.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo ErHand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As New System.Data.OleDb.OleDbCommand
        objCommand.Connection = objConnection
        Dim querystring As String
        ' OleDb parameters are positional, so the two AddWithValue calls below must stay in the
        ' order Numero, Anno. Only rows whose Numerazione is the empty string match.
        querystring = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione='')"
        Dim comand As New System.Data.OleDb.OleDbCommand(querystring, objConnection)
        comand.Parameters.AddWithValue("?", CDbl(ComboBox7.Text))
        comand.Parameters.AddWithValue("?", CDbl(ComboBox1.Text))
        Dim Reader As System.Data.OleDb.OleDbDataReader
        Reader = comand.ExecuteReader()
        ' The result of Read is not checked. If no invoice matches, Item(0) throws and control
        ' goes to ErHand, so no field is changed.
        Reader.Read()
        Dim fatturaID As Integer
        fatturaID = CType(Reader.Item(0), Integer)
        Reader.Close()
        ' The connection is opened again here only if something closed it between the two queries.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' fatturaID comes from the previous query as an Integer, so it is concatenated into the
        ' SQL rather than passed as a parameter.
        querystring = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & CStr(fatturaID) & ""
        Dim objSelect As New OleDb.OleDbCommand(querystring, objConnection)
        Dim objreader As OleDb.OleDbDataReader = objSelect.ExecuteReader()
        objreader.Read()
        ' The Item indexes follow the column order of the SELECT above, for example 6 is Città and
        ' 9 is Stato. Reordering that list shifts every mapping.
        TextBox20.Text = objreader.Item(0).ToString
        TextBox19.Text = objreader.Item(1).ToString
        TextBox21.Text = objreader.Item(2).ToString
        TextBox3.Text = objreader.Item(6).ToString
        TextBox4.Text = objreader.Item(3).ToString
        TextBox5.Text = objreader.Item(4).ToString
        TextBox7.Text = objreader.Item(5).ToString
        TextBox18.Text = objreader.Item(9).ToString
        TextBox8.Text = objreader.Item(7).ToString
        TextBox9.Text = objreader.Item(8).ToString
        TextBox22.Text = objreader.Item(10).ToString

        ' Intestazione is read last, after the text boxes. Setting TextBox20 and TextBox19 raises
        ' their TextChanged handlers, which may force a radio choice, and this stored value must
        ' override it: "R" selects RadioButton1 and any other value selects RadioButton2.
        If objreader.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        objreader.Close()

        ' The connection is closed only on the normal path here; ErHand closes it on the error
        ' path.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Shows the error number, then appends a line to Error.log in the application folder. The
' timestamp is built from its parts without zero padding, so minute 7 is written as "7".
ErHand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & _
                       Err.Number.ToString & " in Form " & _
                       Me.Name.ToString & vbCrLf & _
                      "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & CType(Err.Number, String) & " Line:" & CType(Err.Erl, String) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' riempidaticlienti runs first, so Button6 reflects the state after it. Button6 needs at least
    ''' one grid row and a non-empty ComboBox4.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Button3 is enabled exactly when ComboBox8 has text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Three cases. First, all three name boxes are filled: the radio buttons are offered. Second,
    ''' TextBox20 is filled but a personal name part is missing: they are hidden and RadioButton1 is
    ''' forced. Third, TextBox20 is empty: they are hidden and RadioButton2 is forced.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        ' controlloradiobutton repeats the same three-way test but toggles Label29, so both labels
        ' end up in the same state.
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Same logic as the TextBox20 handler, because either box can complete or break the three-name
    ''' condition.
    ''' </summary>
    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True

        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Applies the three-way visibility and forced-choice rule of the TextBox handlers to
    ''' PictureBox3, Label29 and the two radio buttons.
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
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Removes the rate in ComboBox3 from the price in TextBox12 and writes the result back into
    ''' TextBox12. Example: 122 with rate 22 gives 122 / 1,22 = 100; 10 with rate 22 gives 8,19672…
    ''' and is shown as 8,197.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim prezzis As Double
        Dim imponibile As Integer
        Dim aliquota As String
        Dim risultato As Double
        Dim risultato2 As Double
        prezzis = CType(TextBox12.Text, Double)
        aliquota = ComboBox3.Text
        imponibile = CType(ComboBox3.Text, Integer)
        ' In VB, / always divides as floating point, so an Integer rate of 22 gives 0,22 and not
        ' 0.
        risultato = (prezzis) / ((1 + (imponibile / 100)))
        risultato2 = Math.Round(risultato, 2, MidpointRounding.AwayFromZero)
        ' The input is overwritten and rounded to three decimals. A second click therefore divides
        ' the already reduced price again.
        TextBox12.Text = CType(Math.Round(risultato, 3, MidpointRounding.AwayFromZero), String)
    End Sub
    ''' <summary>
    ''' Lets through only keys for which IsNumeric is true, plus backspace (character code 8); every
    ''' other key is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        On Error Resume Next
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' And does not short-circuit, so ComboBox9 is converted even when TextBox1 is empty.
        ' Until a month is picked and a day typed there is nothing to cap.
        If Not IsNumeric(ComboBox9.Text) Or Not IsNumeric(TextBox1.Text) Then Exit Sub
        ' Months 4, 6, 9 and 11 cap the day at 30. Example: month 4 with "45" typed becomes "30".
        If (CType(ComboBox9.Text, Double) = 11 Or CType(ComboBox9.Text, Double) = 9 Or CType(ComboBox9.Text, Double) = 4 Or CType(ComboBox9.Text, Double) = 6) And TextBox1.Text <> "" Then
            If CType(TextBox1.Text, Double) > 30 Then
                ' Assigning Text raises TextChanged again. The second pass sees 30, which is not
                ' above the cap, so it stops there.
                TextBox1.Text = "30"
            End If
        ElseIf TextBox1.Text <> "" Then
            If CType(ComboBox9.Text, Double) = 2 Then
                ' February is capped at 29 whatever the year. Example: "35" becomes "29".
                If Int(TextBox1.Text) > 29 Then
                    TextBox1.Text = "29"
                End If
            Else
                If CType(TextBox1.Text, Double) > 31 Then
                    TextBox1.Text = "31"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Commits a line edit. It updates Button6, applies modificariga, then adds and pads the
    ''' totals, and finally decides whether Button5 may be used.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or, so the second group reads as: TextBox20 filled, or both
        ' TextBox21 and TextBox19 filled.
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' When modificariga returns False, the totals are left as they are and Button2 stays
        ' visible.
        If Not modificariga() Then Exit Sub
        ' Totals are added before sistemadecimaliMOD rewrites the row cells as padded text. The
        ' sums therefore use the row values as they stand at this point.
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button2.Visible = False
        ' From here on, a failed conversion skips its statement and leaves the variable at 0,
        ' instead of raising an error.
        On Error Resume Next
        Dim totaleriiga As Double
        totaleriiga = CType(TextBox14.Text, Double) * 1
        Dim totaleriga2 As Double
        totaleriga2 = CType(TextBox12.Text, Double) * 1 * CType(TextBox10.Text, Double)
        ' Button5 needs every field filled and TextBox14 no greater than TextBox12 × TextBox10.
        ' Example: 10 × 3 = 30, so 25 enables it and 35 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And totaleriiga <= totaleriga2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Adds the current DataGridView1 row's cells 5, 7 and 8 into the DataGridView2 row for its
    ''' rate, and cells 7 and 8 into DataGridView3. It must run once per commit, or the amounts are
    ''' counted twice.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo ErHand
        Dim aliquota As Integer
        Dim aliquota2 As Integer = 0
        ' The ComboBox3 text picks row 0 to 3 by matching FIVA1 to FIVA4. When none matches,
        ' aliquota2 stays 0 and the amounts go into row 0.
        Select Case ComboBox3.Text
            Case CStr(FIVA1)
                aliquota2 = 0
                aliquota = FIVA1
            Case CStr(FIVA2)
                aliquota2 = 1
                aliquota = FIVA2
            Case CStr(FIVA3)
                aliquota2 = 2
                aliquota = FIVA3
            Case CStr(FIVA4)
                aliquota2 = 3
                aliquota = FIVA4
        End Select
        ' With late binding, "+" on two Strings would concatenate, for example "10,00" + "5"
        ' giving "10,005". The "* 1" makes the right side a Double, so the addition is numeric. An
        ' empty total cell adds as 0.
        DataGridView2.Rows(aliquota2).Cells(0).Value = DataGridView2.Rows(aliquota2).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1
        DataGridView2.Rows(aliquota2).Cells(2).Value = DataGridView2.Rows(aliquota2).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(aliquota2).Cells(3).Value = DataGridView2.Rows(aliquota2).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
        ' DataGridView3 row 0 collects the same cell 7 and cell 8 amounts across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
        Exit Sub
' Logs the same way as the customer loader; there is no connection to close here.
ErHand:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & _
                       Err.Number.ToString & " in Form " & _
                       Me.Name.ToString & vbCrLf & _
                      "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & CType(Err.Number, String) & " Line:" & CType(Err.Erl, String) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
        End If
    End Sub
    ''' <summary>
    ''' Same padding as sistemadecimaliLOAD, applied to DataGridView1.CurrentRow, so a current row
    ''' must exist. There is no error handler, so a failure reaches the caller.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim decimali As String = ""

        Dim StringaDaEsaminare As String = CType(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value, String) 'stringa da esaminare prezzo
        If UBound(Split(StringaDaEsaminare, ",")) = 1 Then
            If StringaDaEsaminare.LastIndexOf(",") = StringaDaEsaminare.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare.LastIndexOf(",") = StringaDaEsaminare.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = StringaDaEsaminare & decimali

        Dim StringaDaEsaminare1 As String = CType(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, String) 'stringa da esaminare quantitai ordinata
        decimali = ""
        If UBound(Split(StringaDaEsaminare1, ",")) = 1 Then
            If StringaDaEsaminare1.LastIndexOf(",") = StringaDaEsaminare1.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare1.LastIndexOf(",") = StringaDaEsaminare1.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = StringaDaEsaminare1 & decimali

        Dim StringaDaEsaminare2 As String = CType(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, String) 'stringa da esaminare sconto
        decimali = ""
        If UBound(Split(StringaDaEsaminare2, ",")) = 1 Then
            If StringaDaEsaminare2.LastIndexOf(",") = StringaDaEsaminare2.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare2.LastIndexOf(",") = StringaDaEsaminare2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = StringaDaEsaminare2 & decimali

        Dim StringaDaEsaminare3 As String = CType(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, String) 'stringa da esaminare totale
        decimali = ""
        If UBound(Split(StringaDaEsaminare3, ",")) = 1 Then
            If StringaDaEsaminare3.LastIndexOf(",") = StringaDaEsaminare3.Length - 2 Then
                decimali = "0"
            ElseIf StringaDaEsaminare3.LastIndexOf(",") = StringaDaEsaminare3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = StringaDaEsaminare3 & decimali
        ' The total grids are padded again as a whole, because aggiornatotaliMOD has just stored
        ' numeric sums in them.
        Dim StringaDaEsaminareA As String = ""
        For a As Integer = 0 To 3
            For b As Integer = 0 To 3
                If b <> 1 Then
                    StringaDaEsaminareA = CType(DataGridView2.Rows(a).Cells(b).Value, String) 'datagridview 2
                    decimali = ""
                    If UBound(Split(StringaDaEsaminareA, ",")) = 1 Then
                        If StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 2 Then
                            decimali = "0"
                        ElseIf StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(a).Cells(b).Value = StringaDaEsaminareA & decimali
                End If
            Next
        Next
        StringaDaEsaminareA = ""
        For a As Integer = 0 To 1
            StringaDaEsaminareA = CType(DataGridView3.Rows(0).Cells(a).Value, String) 'datagridview 3
            decimali = ""
            If UBound(Split(StringaDaEsaminareA, ",")) = 1 Then
                If StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 2 Then
                    decimali = "0"
                ElseIf StringaDaEsaminareA.LastIndexOf(",") = StringaDaEsaminareA.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(a).Value = StringaDaEsaminareA & decimali
        Next
    End Sub
End Class
