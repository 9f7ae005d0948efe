' Handles events on an invoice entry form: it enables or disables dependent inputs as radio
' buttons and combo boxes change, reformats typed amounts to two decimals, and manages a batch of
' invoices held in DataGridView4. Combo box choices are copied into the VARCombobox fields and,
' for coded lists, explained in a companion text box. Adding a batch row asks numerofattura for
' the next invoice number, which comes from a MySQL count and max over the Fatture table for the
' current year and the numbering in ComboBox66, unless NewNum is non-zero. ComboBox24 mirrors the
' grid's column 1 and TextBox41 holds the invoice confirmed as selected, so rows and that list
' must be changed together. Amount boxes blank a "0.00" on entry and go through NumeroConDecimali
' on leave, and some then trigger the tax or line-total recalculation.
Imports MySql.Data.MySqlClient

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' While CheckBox24 is checked, Timer1 runs and the manual refresh button is disabled so the
    ''' two refresh paths do not overlap. Unchecking stops the timer, gives the button back and
    ''' calls AggiornaVisulizzazioni2 once.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox24.CheckedChanged
        If CheckBox24.Checked = True Then
            Timer1.Start()
            Button13.Enabled = False
        Else
            Timer1.Stop()
            Button13.Enabled = True
            Call AggiornaVisulizzazioni2()

        End If
    End Sub

    ''' <summary>
    ''' Manual refresh path, available only while CheckBox24 is unchecked.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Call AggiornaVisulizzazioni()
    End Sub
    ''' <summary>
    ''' RadioButton3/4, 5/6, 7/8 and 9/10 work as pairs that switch between one text box and the
    ''' other two. Unchecking one button of a pair also raises its event, so each handler acts only
    ''' in its Checked branch and leaves the work to its partner.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            TextBox45.Enabled = True
            TextBox46.Enabled = False
            TextBox47.Enabled = False
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            TextBox45.Enabled = False
            TextBox46.Enabled = True
            TextBox47.Enabled = True
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            TextBox54.Enabled = True
            TextBox53.Enabled = False
            TextBox52.Enabled = False
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            TextBox54.Enabled = False
            TextBox53.Enabled = True
            TextBox52.Enabled = True
        End If
    End Sub

    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            TextBox68.Enabled = True
            TextBox67.Enabled = False
            TextBox66.Enabled = False
        End If
    End Sub

    Private Sub RadioButton8_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked = True Then
            TextBox68.Enabled = False
            TextBox67.Enabled = True
            TextBox66.Enabled = True
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            TextBox131.Enabled = True
            TextBox130.Enabled = False
            TextBox128.Enabled = False
        End If
    End Sub

    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            TextBox131.Enabled = False
            TextBox130.Enabled = True
            TextBox128.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Asc gives the character code, Maius maps it, and Convert.ToChar turns it back into a Char.
    ''' Writing the result to e.KeyChar replaces the key the combo box receives. ComboBox6, 7, 8 and
    ''' 9 repeat this.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' se il tasto premuto e' una lettera minuscola
        ' lo trasforma in maiuscolo
        e.KeyChar = CChar(Convert.ToChar(Maius(Asc(e.KeyChar))).ToString())
    End Sub

    ''' <summary>
    ''' VARCombobox2 keeps the chosen text in a class field for use outside this handler. TextBox10
    ''' is filled with what RicavaPaese derives from the same text.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        VARCombobox2 = ComboBox2.Text
        TextBox10.Text = RicavaPaese(ComboBox2.Text)
    End Sub

    Private Sub ComboBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox6.KeyPress
        ' se il tasto premuto e' una lettera minuscola
        ' lo trasforma in maiuscolo
        e.KeyChar = CChar(Convert.ToChar(Maius(Asc(e.KeyChar))).ToString())
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        VARCombobox6 = ComboBox6.Text
        TextBox42.Text = RicavaPaese(ComboBox6.Text)
    End Sub

    Private Sub ComboBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' se il tasto premuto e' una lettera minuscola
        ' lo trasforma in maiuscolo
        e.KeyChar = CChar(Convert.ToChar(Maius(Asc(e.KeyChar))).ToString())
    End Sub

    ''' <summary>
    ''' A non-empty ComboBox7 value clears and disables TextBox55, so the two inputs are not filled
    ''' at the same time.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        VARCombobox7 = ComboBox7.Text
        If ComboBox7.Text <> "" Then
            TextBox55.Text = ""
            TextBox55.Enabled = False
        End If
        TextBox58.Text = RicavaPaese(ComboBox7.Text)
    End Sub

    Private Sub ComboBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox9.KeyPress
        ' se il tasto premuto e' una lettera minuscola
        ' lo trasforma in maiuscolo
        e.KeyChar = CChar(Convert.ToChar(Maius(Asc(e.KeyChar))).ToString())
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        VARCombobox9 = ComboBox9.Text
        TextBox71.Text = RicavaPaese(ComboBox9.Text)
    End Sub

    ''' <summary>
    ''' Setting e.Handled discards every typed key, so the value can change only by picking from the
    ''' list. ComboBox4, 5, 10, 24 and 25 use the same rule.
    ''' </summary>
    Private Sub ComboBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox17.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox17_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox17.SelectedIndexChanged
        TextBox134.Text = RicavaPaese(ComboBox17.Text)
    End Sub

    ''' <summary>
    ''' Clears the placeholder so the user types into an empty box. TextBox4_Leave puts the
    ''' placeholder back if nothing was entered.
    ''' </summary>
    Private Sub TextBox4_Enter(sender As Object, e As EventArgs) Handles TextBox4.Enter
        If TextBox4.Text = "NNNNN" Then TextBox4.Text = ""
    End Sub

    Private Sub TextBox6_Enter(sender As Object, e As EventArgs) Handles TextBox6.Enter
        If TextBox6.Text = "999999" Then TextBox6.Text = ""
    End Sub

    ''' <summary>
    ''' Leaving the box empty restores the placeholder. Otherwise, text of one to four characters is
    ''' left-padded with zeros to five, e.g. "42" has length 2 and becomes "00042".
    ''' </summary>
    Private Sub TextBox4_Leave(sender As Object, e As EventArgs) Handles TextBox4.Leave
        If TextBox4.Text = "" Then
            TextBox4.Text = "NNNNN"
        End If
        ' Only one padding line can take effect, because after any of them the length is 5 and the
        ' later checks fail. Text of five or more characters, including the placeholder, is left
        ' unchanged.
        If TextBox4.TextLength = 1 Then TextBox4.Text = "0000" & TextBox4.Text
        If TextBox4.TextLength = 2 Then TextBox4.Text = "000" & TextBox4.Text
        If TextBox4.TextLength = 3 Then TextBox4.Text = "00" & TextBox4.Text
        If TextBox4.TextLength = 4 Then TextBox4.Text = "0" & TextBox4.Text
    End Sub

    ''' <summary>
    ''' Restores the placeholder cleared by TextBox6_Enter when the user leaves the box empty.
    ''' </summary>
    Private Sub TextBox6_Leave(sender As Object, e As EventArgs) Handles TextBox6.Leave
        If TextBox6.Text = "" Then
            TextBox6.Text = "999999"
        End If
    End Sub

    ''' <summary>
    ''' An empty date box gets back its format hint rather than staying blank.
    ''' </summary>
    Private Sub TextBox21_Leave(sender As Object, e As EventArgs) Handles TextBox21.Leave
        If TextBox21.Text = "" Then
            TextBox21.Text = "AAAA-MM-GG"
        End If
    End Sub

    Private Sub TextBox36_Leave(sender As Object, e As EventArgs) Handles TextBox36.Leave
        TextBox36.Text = NumeroConDecimali(TextBox36.Text)
    End Sub
    ''' <summary>
    ''' Returns the number as text with a dot and exactly two decimals, or "0.00" for non-numeric
    ''' input. The steps below are tried in order, and the first one that applies gives the result.
    ''' </summary>
    Public Function NumeroConDecimali(ByVal Numero As String) As String
        'mette i punti decimali dove mancano
        Numero.Replace(".", ",")
        ' IsNumeric runs on the text as typed, so empty or non-numeric input gives "0.00" rather
        ' than an error.
        If Not IsNumeric(Numero) Then Return "0.00"
        ' Commas become dots, so the result uses a dot as decimal separator whatever was typed.
        Numero = Numero.Replace(",", ".")
        ' No separator: "12" gives "12.00".
        If Not Numero.Contains(".") Then Return (Numero & ".00")
        ' One decimal: in "12.5" the character at Length-2 is the dot, giving "12.50".
        If Numero((Numero.Length - 2)) = "." Then Return (Numero & "0")
        ' Two decimals, e.g. "12.50", are returned unchanged.
        If Numero((Numero.Length - 3)) = "." Then Return (Numero)
        ' More decimals are cut, not rounded: for "12.345", LastIndexOf gives 2 and Substring(0,
        ' 5) gives "12.34".
        Return (Numero.Substring(0, (Numero.LastIndexOf(".") + 3)))
    End Function

    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox173 is cleared first, so a code other than SU or SM leaves the description blank.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        VARCombobox4 = ComboBox4.Text
        TextBox173.Text = ""
        If ComboBox4.Text = "SU" Then
            TextBox173.Text = "Socio Unico"
        End If
        If ComboBox4.Text = "SM" Then
            TextBox173.Text = "Più Soci"
        End If

    End Sub

    Private Sub ComboBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox5.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as ComboBox4: the description is cleared, then set for LS or LN.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        VARCombobox5 = ComboBox5.Text
        TextBox174.Text = ""
        If ComboBox5.Text = "LS" Then
            TextBox174.Text = "In Liquidazione"
        End If
        If ComboBox5.Text = "LN" Then
            TextBox174.Text = "Non In Liquidazione"
        End If
    End Sub

    Private Sub ComboBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox8.KeyPress
        e.KeyChar = CChar(Convert.ToChar(Maius(Asc(e.KeyChar))).ToString())
    End Sub

    ''' <summary>
    ''' TextBox59 is enabled only when the code is exactly "IT" and is disabled for anything else,
    ''' including empty.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        VARCombobox8 = ComboBox8.Text
        If Not ComboBox8.Text = "IT" Then
            TextBox59.Enabled = False
        Else
            TextBox59.Enabled = True
        End If
    End Sub

    Private Sub ComboBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox10.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears TextBox175, then describes CC or TZ. Other codes leave it blank.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        VARCombobox10 = ComboBox10.Text
        TextBox175.Text = ""
        If ComboBox10.Text = "CC" Then
            TextBox175.Text = "Compilata dal cessionario/committente"
        End If
        If ComboBox10.Text = "TZ" Then
            TextBox175.Text = "Compilata da un soggetto terzo"
        End If

    End Sub

    ''' <summary>
    ''' Checking RadioButton11 collapses the batch to a single invoice. With more than one grid row
    ''' the user must confirm. Answering No checks RadioButton12, which unchecks this button, and
    ''' returns before anything is cleared.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton11.CheckedChanged
        If RadioButton11.Checked = True Then
            If DataGridView4.RowCount > 1 Then
                If MsgBox("Continuando si perderanno tutte le fatture inserite nel lotto!!!" & Chr(13) + Chr(10) & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    RadioButton12.Checked = True
                    Exit Sub
                End If
            End If

            ' Resets the batch: the counter goes to 1, the grid is emptied and one fresh row is
            ' added through AggiuntiFattura, which also picks a new number.
            Panel41.Enabled = False
            NumericUpDown1.Value = 1
            DataGridView4.Rows.Clear()
            AggiuntiFattura()

            TextBox175.Text = ""
            ' TextBox41 is cleared before ComboBox24 gets its selection, so
            ' ComboBox24_SelectedIndexChanged takes its empty branch and adopts the item without
            ' showing the "data will be lost" prompt.
            TextBox41.Text = ""
            ' The item AggiuntiFattura just added is dropped by Clear and replaced with "1", so
            ' the list matches the single row.
            ComboBox24.Items.Clear()
            ComboBox24.Enabled = False
            ComboBox24.Items.Add("1")
            ComboBox24.SelectedIndex = ComboBox24.SelectionStart
            Panel41.Visible = False
        Else
            Panel41.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Batch mode: makes the batch panel and the invoice selector usable again.
    ''' </summary>
    Private Sub RadioButton12_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton12.CheckedChanged
        If RadioButton12.Checked = True Then
            Panel41.Enabled = True
            TextBox175.Text = ""
            ComboBox24.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' NumericUpDown1 is set after the row is added so that it equals the new row count.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        AggiuntiFattura()
        NumericUpDown1.Value = DataGridView4.RowCount
    End Sub

    ''' <summary>
    ''' Appends one batch row. Columns 0 and 1 get the new row count, e.g. 3 for the third row, and
    ''' column 2 gets the invoice number from numerofattura joined with TextBox339. The column-1
    ''' value is also added to ComboBox24 so the selector matches the grid.
    ''' </summary>
    Private Sub AggiuntiFattura()
        ' Rows.Add(1) appends a single row, which is why RowCount - 1 below addresses it.
        DataGridView4.Rows.Add(1)
        ' Must run before column 2 is written, because it refreshes TextBox75.
        numerofattura()
        DataGridView4.Item(0, DataGridView4.RowCount - 1).Value = DataGridView4.RowCount
        DataGridView4.Item(1, DataGridView4.RowCount - 1).Value = DataGridView4.RowCount
        DataGridView4.Item(2, DataGridView4.RowCount - 1).Value = TextBox75.Text & TextBox339.Text
        ' Each new invoice starts with today's date.
        DateTimePicker1.Value = System.DateTime.Today
        ComboBox24.Items.Add(DataGridView4.Item(1, DataGridView4.RowCount - 1).Value)
        ' TextBox339 is updated after column 2 is composed, so this row used the value it held
        ' before this call.
        TextBox339.Text = ComboBox66.Text
    End Sub

    ''' <summary>
    ''' Puts the next invoice number into TextBox75. If NewNum is non-zero that value is used as is.
    ''' Otherwise the database is queried for the current year and the numbering in ComboBox66.
    ''' </summary>
    Private Sub numerofattura()

        If NewNum = 0 Then
            Dim cmd As MySqlCommand
            Dim dr As MySqlDataReader
            Dim oggi As Date = Date.Now
            Dim y = oggi.Date
            Dim anno = y.Year
            Dim max As Integer
            Dim max2 As Integer
            Dim SQLString As String

            ' objConnection is shared by the form and opened here only if it is closed. It is left
            ' open afterwards.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            '------------------------------------------------
            SQLString = "SELECT count(*) FROM Fatture WHERE Anno=" & anno & " AND Numerazione=@Numerazione"
            ' The year is concatenated into the SQL, while the numbering text is passed as the
            ' @Numerazione parameter.
            cmd = New MySqlCommand(SQLString, objConnection)
            cmd.Parameters.AddWithValue("@Numerazione", ComboBox66.Text)
            dr = cmd.ExecuteReader
            dr.Read()
            max2 = dr.Item(0)
            ' Each reader is closed before the next command runs on the same connection, since
            ' MySQL Connector allows one open reader per connection.
            dr.Close()
            ' Counting first avoids reading MAX when no rows match, because MAX over no rows
            ' returns NULL, which cannot go into an Integer. With no rows, max stays 0.
            If max2 = 0 Then
                max = max2
            Else
                SQLString = "SELECT max(numero) FROM Fatture WHERE Anno=" & anno & " AND Numerazione=@Numerazione"
                cmd = New MySqlCommand(SQLString, objConnection)
                cmd.Parameters.AddWithValue("@Numerazione", ComboBox66.Text)
                dr = cmd.ExecuteReader
                dr.Read()
                max = dr.Item(0)
                dr.Close()
            End If
            ' The next number is max + 1: no invoices gives 1, and a highest number of 17 gives
            ' 18.
            TextBox75.Text = max + 1

        Else
            TextBox75.Text = NewNum
        End If
    End Sub

    ''' <summary>
    ''' Copies column 1 of the clicked row into TextBox176, which Button17 treats as the current
    ''' selection.
    ''' </summary>
    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        TextBox176.Text = DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Removes the selected batch row. It needs a selection in TextBox176. If
    ''' ControlloEliminaFattura finds that invoice already compiled in DataGridView1, the user must
    ''' confirm the loss of its data.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If TextBox176.Text <> "" Then
            Dim i As Integer
            Dim selezionata As String
            Dim j As Integer
            Dim precedente As String
            Dim k As Integer
            Dim DB As Boolean = ControlloEliminaFattura()
            If DB = False Then
                If MsgBox("Si è dedciso di rimuovere una fattura già compilata." & Chr(13) + Chr(10) & "Continuando si perderanno tutti i dati relativi alla fattura " & TextBox176.Text & "." & Chr(13) + Chr(10) & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            If DataGridView4.RowCount > DataGridView4.CurrentRow.Index Then
                For i = DataGridView4.RowCount To DataGridView4.RowCount - 1
                    DataGridView4.Item(1, i).Value = DataGridView4.Item(1, i).Value - 1
                    DataGridView4.Item(2, i).Value = DataGridView4.Item(2, i).Value - 1
                Next
            End If


            ' If the row being removed is not the one shown in ComboBox24, the list is rebuilt
            ' without it and the previous choice is reselected by exact text.
            If ComboBox24.Text <> DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value Then
                selezionata = ComboBox24.Text
                ComboBox24.Items.Clear()
                For j = 0 To DataGridView4.RowCount - 1
                    If j <> DataGridView4.CurrentRow.Index Then ComboBox24.Items.Add(DataGridView4.Item(1, j).Value)
                Next
                ComboBox24.SelectedIndex = ComboBox24.FindStringExact(selezionata)
            Else
                ' The shown invoice is the one being removed. TextBox41 is cleared before the new
                ' selection so the change handler adopts it without the confirmation prompt.
                precedente = ComboBox24.Text
                ComboBox24.Items.Clear()
                For k = 0 To DataGridView4.RowCount - 1
                    If k <> DataGridView4.CurrentRow.Index Then ComboBox24.Items.Add(DataGridView4.Item(1, k).Value)
                Next
                TextBox41.Text = ""
                ComboBox24.SelectedIndex = ComboBox24.SelectionStart
            End If

            ' The row is removed last, because both rebuild loops use CurrentRow.Index to skip it.
            DataGridView4.Rows.RemoveAt(DataGridView4.CurrentRow.Index)
            TextBox176.Text = ""
        Else
            MsgBox("Nessuna Fattura Selezionata.", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when no row of DataGridView1 has column 1 equal to TextBox176, and False at the
    ''' first match. An empty grid returns True at once.
    ''' </summary>
    Public Function ControlloEliminaFattura()
        'questa funzione controlla se è stata compilata una fattura prima di eliminarla
        Dim q As Integer = DataGridView1.RowCount
        ' j starts at 0 as the Integer default, so the scan begins at the first row.
        Dim j As Integer

        If q = 0 Then
            Return True
        End If

        While j < q
            If DataGridView1.Item(1, j).Value = TextBox176.Text Then
                Return False
            End If
            j = j + 1
        End While

        Return True
    End Function

    Private Sub Panel42_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub ComboBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox24.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox41 holds the invoice the user has confirmed. When it is empty the new selection is
    ''' adopted silently. Otherwise a change needs confirmation.
    ''' </summary>
    Private Sub ComboBox24_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox24.SelectedIndexChanged
        If TextBox41.Text = "" Then
            TextBox41.Text = ComboBox24.Text
        Else
            If ComboBox24.SelectedItem <> TextBox41.Text Then
                If MsgBox("Attenzione!!!" & Chr(13) + Chr(10) & "Cambiando la fattura selezionata si perderanno" & Chr(13) & Chr(10) & "i dati non inseriti della precedente fattura selezionata." & Chr(13) + Chr(10) & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TextBox41.Text = ComboBox24.Text
                Else
                    ' Reverting re-raises this event. SelectedItem then equals TextBox41, so no
                    ' second prompt appears.
                    ComboBox24.SelectedIndex = ComboBox24.FindStringExact(TextBox41.Text)
                End If
            End If
        End If
    End Sub

    Private Sub ComboBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox25.KeyPress
        e.Handled = True
    End Sub
    '-----------------------x riepilogo dati------------------------------------------------
    Private Sub TextBox178_TextChanged(sender As Object, e As EventArgs) Handles TextBox178.TextChanged
        ' An empty TextBox178 disables and clears TextBox183. Any other value enables it and
        ' resets TextBox179 to "0.00", which fires TextBox179_TextChanged and so recalculates the
        ' tax.
        Select Case TextBox178.Text
            Case ""
                TextBox183.Enabled = False
                TextBox183.Text = ""
            Case Else
                TextBox179.Text = "0.00"
                TextBox183.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter handlers like this one blank a "0.00" so the user can type directly. The matching
    ''' Leave handlers restore the format through NumeroConDecimali.
    ''' </summary>
    Private Sub TextBox166_Enter(sender As Object, e As EventArgs) Handles TextBox166.Enter
        If TextBox166.Text = "0.00" Then
            TextBox166.Text = ""
        End If
    End Sub

    Private Sub TextBox180_Enter(sender As Object, e As EventArgs) Handles TextBox180.Enter
        If TextBox180.Text = "0.00" Then
            TextBox180.Text = ""
        End If
    End Sub

    Private Sub TextBox177_Enter(sender As Object, e As EventArgs) Handles TextBox177.Enter
        If TextBox177.Text = "0.00" Then
            TextBox177.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Formats the amount, then copies it to TextBox179, which triggers CalcolaImposta, and finally
    ''' re-checks whether Panel54 should be enabled.
    ''' </summary>
    Private Sub TextBox166_Leave(sender As Object, e As EventArgs) Handles TextBox166.Leave
        TextBox166.Text = NumeroConDecimali(TextBox166.Text)
        'riporta il valore della text box 166 nella 179
        TextBox179.Text = TextBox166.Text
        ControlloDatiRiepilogo()
    End Sub

    Private Sub TextBox166_TextChanged(sender As Object, e As EventArgs) Handles TextBox166.TextChanged

    End Sub

    ''' <summary>
    ''' Leaving TextBox168 re-evaluates whether the summary panel is usable.
    ''' </summary>
    Private Sub TextBox168_Leave(sender As Object, e As EventArgs) Handles TextBox168.Leave
        ControlloDatiRiepilogo()
    End Sub

    Private Sub TextBox168_TextChanged(sender As Object, e As EventArgs) Handles TextBox168.TextChanged

    End Sub
    ''' <summary>
    ''' Panel54 stays disabled only while TextBox166 is exactly "0.00" and TextBox168 is empty. For
    ''' example, "5.00" in TextBox166 enables it.
    ''' </summary>
    Private Sub ControlloDatiRiepilogo()
        'controlla se  0 sia la box 166 e sia la 168
        'se una delle due è diversa da 0 abilita il panel con gli altri dati
        If TextBox166.Text = "0.00" And TextBox168.Text = "" Then
            Panel54.Enabled = False
        Else
            Panel54.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Both the taxable amount (TextBox179) and the rate (TextBox181) recalculate the tax on every
    ''' change.
    ''' </summary>
    Private Sub TextBox179_TextChanged(sender As Object, e As EventArgs) Handles TextBox179.TextChanged
        CalcolaImposta()
    End Sub

    Private Sub TextBox181_Leave(sender As Object, e As EventArgs) Handles TextBox181.Leave

    End Sub

    Private Sub TextBox181_TextChanged(sender As Object, e As EventArgs) Handles TextBox181.TextChanged
        CalcolaImposta()
    End Sub

    ''' <summary>
    ''' Tax = rate / 100 × taxable, written to TextBox182 with two decimals. Parse errors, such as
    ''' an empty or half-typed rate, are swallowed and leave TextBox182 unchanged.
    ''' </summary>
    Private Sub CalcolaImposta()
        Try
            ' Dots become commas before CType, which parses with the current culture, so amounts
            ' stored as "100.00" read correctly where the comma is the decimal separator.
            Dim aliq As Double = CType(TextBox181.Text.Replace(".", ","), Double) / 100 * CType(TextBox179.Text.Replace(".", ","), Double)
            ' NumeroConDecimali cuts the Double's extra digits: 22% of 10.50 may come out as
            ' 2.3100000000000005 and is shown as "2.31".
            TextBox182.Text = NumeroConDecimali(aliq.ToString.Replace(",.", "."))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' TextBox76, 77, 79, 87, 90, 89, 88, 83, 82, 81 and 84 are reformatted on leave in the same
    ''' way and have no further side effects here.
    ''' </summary>
    Private Sub TextBox76_Leave(sender As Object, e As EventArgs) Handles TextBox76.Leave
        TextBox76.Text = NumeroConDecimali(TextBox76.Text)
    End Sub

    Private Sub TextBox76_TextChanged(sender As Object, e As EventArgs) Handles TextBox76.TextChanged

    End Sub

    Private Sub TextBox77_Leave(sender As Object, e As EventArgs) Handles TextBox77.Leave
        TextBox77.Text = NumeroConDecimali(TextBox77.Text)
    End Sub

    Private Sub TextBox77_TextChanged(sender As Object, e As EventArgs) Handles TextBox77.TextChanged

    End Sub

    Private Sub TextBox79_Leave(sender As Object, e As EventArgs) Handles TextBox79.Leave
        TextBox79.Text = NumeroConDecimali(TextBox79.Text)
    End Sub

    Private Sub TextBox79_TextChanged(sender As Object, e As EventArgs) Handles TextBox79.TextChanged

    End Sub

    Private Sub TextBox87_Leave(sender As Object, e As EventArgs) Handles TextBox87.Leave
        TextBox87.Text = NumeroConDecimali(TextBox87.Text)
    End Sub

    Private Sub TextBox87_TextChanged(sender As Object, e As EventArgs) Handles TextBox87.TextChanged

    End Sub

    ''' <summary>
    ''' This runs when focus leaves the box, so the value is normalised once the user has finished
    ''' typing.
    ''' </summary>
    Private Sub TextBox90_MouseLeave(sender As Object, e As EventArgs) Handles TextBox90.Leave
        TextBox90.Text = NumeroConDecimali(TextBox90.Text)
    End Sub

    Private Sub TextBox90_TextChanged(sender As Object, e As EventArgs) Handles TextBox90.TextChanged

    End Sub

    Private Sub TextBox89_Leave(sender As Object, e As EventArgs) Handles TextBox89.Leave
        TextBox89.Text = NumeroConDecimali(TextBox89.Text)
    End Sub

    Private Sub TextBox89_TextChanged(sender As Object, e As EventArgs) Handles TextBox89.TextChanged

    End Sub

    Private Sub TextBox88_Leave(sender As Object, e As EventArgs) Handles TextBox88.Leave
        TextBox88.Text = NumeroConDecimali(TextBox88.Text)
    End Sub

    Private Sub TextBox88_TextChanged(sender As Object, e As EventArgs) Handles TextBox88.TextChanged

    End Sub

    Private Sub TextBox83_Leave(sender As Object, e As EventArgs) Handles TextBox83.Leave
        TextBox83.Text = NumeroConDecimali(TextBox83.Text)
    End Sub

    Private Sub TextBox83_TextChanged(sender As Object, e As EventArgs) Handles TextBox83.TextChanged

    End Sub

    Private Sub TextBox82_Leave(sender As Object, e As EventArgs) Handles TextBox82.Leave
        TextBox82.Text = NumeroConDecimali(TextBox82.Text)
    End Sub

    Private Sub TextBox82_TextChanged(sender As Object, e As EventArgs) Handles TextBox82.TextChanged

    End Sub

    Private Sub TextBox81_Leave(sender As Object, e As EventArgs) Handles TextBox81.Leave
        TextBox81.Text = NumeroConDecimali(TextBox81.Text)
    End Sub

    Private Sub TextBox81_TextChanged(sender As Object, e As EventArgs) Handles TextBox81.TextChanged

    End Sub

    Private Sub TextBox84_Leave(sender As Object, e As EventArgs) Handles TextBox84.Leave
        TextBox84.Text = NumeroConDecimali(TextBox84.Text)
    End Sub

    Private Sub TextBox84_TextChanged(sender As Object, e As EventArgs) Handles TextBox84.TextChanged

    End Sub

    ''' <summary>
    ''' The Enter handlers that follow clear the "0.00" placeholder for their boxes in the same way.
    ''' </summary>
    Private Sub TextBox76_Enter(sender As Object, e As EventArgs) Handles TextBox76.Enter
        If TextBox76.Text = "0.00" Then
            TextBox76.Text = ""
        End If
    End Sub

    Private Sub TextBox77_Enter(sender As Object, e As EventArgs) Handles TextBox77.Enter
        If TextBox77.Text = "0.00" Then
            TextBox77.Text = ""
        End If
    End Sub

    Private Sub TextBox79_Enter(sender As Object, e As EventArgs) Handles TextBox79.Enter
        If TextBox79.Text = "0.00" Then
            TextBox79.Text = ""
        End If
    End Sub

    Private Sub TextBox157_Enter(sender As Object, e As EventArgs) Handles TextBox157.Enter
        If TextBox157.Text = "0.00" Then
            TextBox157.Text = ""
        End If
    End Sub

    Private Sub TextBox87_Enter(sender As Object, e As EventArgs) Handles TextBox87.Enter
        If TextBox87.Text = "0.00" Then
            TextBox87.Text = ""
        End If
    End Sub

    Private Sub TextBox90_Enter(sender As Object, e As EventArgs) Handles TextBox90.Enter
        If TextBox90.Text = "0.00" Then
            TextBox90.Text = ""
        End If
    End Sub

    Private Sub TextBox83_Enter(sender As Object, e As EventArgs) Handles TextBox83.Enter
        If TextBox83.Text = "0.00" Then
            TextBox83.Text = ""
        End If
    End Sub

    Private Sub TextBox82_Enter(sender As Object, e As EventArgs) Handles TextBox82.Enter
        If TextBox82.Text = "0.00" Then
            TextBox82.Text = ""
        End If
    End Sub

    Private Sub TextBox81_Enter(sender As Object, e As EventArgs) Handles TextBox81.Enter
        If TextBox81.Text = "0.00" Then
            TextBox81.Text = ""
        End If
    End Sub

    Private Sub TextBox84_Enter(sender As Object, e As EventArgs) Handles TextBox84.Enter
        If TextBox84.Text = "0.00" Then
            TextBox84.Text = ""
        End If
    End Sub

    Private Sub TextBox89_Enter(sender As Object, e As EventArgs) Handles TextBox89.Enter
        If TextBox89.Text = "0.00" Then
            TextBox89.Text = ""
        End If
    End Sub

    Private Sub TextBox88_Enter(sender As Object, e As EventArgs) Handles TextBox88.Enter
        If TextBox88.Text = "0.00" Then
            TextBox88.Text = ""
        End If
    End Sub

    Private Sub TextBox164_Enter(sender As Object, e As EventArgs) Handles TextBox164.Enter
        If TextBox164.Text = "0.00" Then
            TextBox164.Text = ""
        End If
    End Sub

    Private Sub TextBox163_Enter(sender As Object, e As EventArgs) Handles TextBox163.Enter
        If TextBox163.Text = "0.00" Then
            TextBox163.Text = ""
        End If
    End Sub

    Private Sub TextBox169_Enter(sender As Object, e As EventArgs) Handles TextBox169.Enter
        If TextBox169.Text = "0.00" Then
            TextBox169.Text = ""
        End If
    End Sub

    Private Sub TextBox190_Enter(sender As Object, e As EventArgs) Handles TextBox190.Enter
        If TextBox190.Text = "0.00" Then
            TextBox190.Text = ""
        End If
    End Sub

    Private Sub TextBox200_Enter(sender As Object, e As EventArgs) Handles TextBox200.Enter
        If TextBox200.Text = "0.00" Then
            TextBox200.Text = ""
        End If
    End Sub

    Private Sub TextBox202_Enter(sender As Object, e As EventArgs) Handles TextBox202.Enter
        If TextBox202.Text = "0.00" Then
            TextBox202.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' After reformatting, the line total is recalculated from the new value.
    ''' </summary>
    Private Sub TextBox157_Leave(sender As Object, e As EventArgs) Handles TextBox157.Leave
        TextBox157.Text = NumeroConDecimali(TextBox157.Text)
        CalcolaPrezzoTotaleLinea()
    End Sub

    ''' <summary>
    ''' TextBox158 is disabled and cleared while TextBox157 reads "0.00". Because Enter blanks
    ''' TextBox157, TextBox158 becomes enabled during editing, and the Leave formatting decides its
    ''' final state.
    ''' </summary>
    Private Sub TextBox157_TextChanged(sender As Object, e As EventArgs) Handles TextBox157.TextChanged
        Select Case TextBox157.Text
            Case "0.00"
                TextBox158.Text = ""
                TextBox158.Enabled = False
            Case Else
                TextBox158.Enabled = True
        End Select
    End Sub

    Private Sub TextBox162_Enter(sender As Object, e As EventArgs) Handles TextBox162.Enter
        If TextBox162.Text = "0.00" Then
            TextBox162.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox157: normalise the amount, then recompute the line total.
    ''' </summary>
    Private Sub TextBox162_Leave(sender As Object, e As EventArgs) Handles TextBox162.Leave
        TextBox162.Text = NumeroConDecimali(TextBox162.Text)
        CalcolaPrezzoTotaleLinea()
    End Sub


End Class
