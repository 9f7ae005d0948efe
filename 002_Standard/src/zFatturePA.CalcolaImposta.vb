' Event handlers for an invoice-entry form. Text boxes get placeholders and two-decimal
' formatting, combo boxes get code descriptions and country lookups, and the handlers manage a
' batch of invoices and compute a tax amount. The batch lives in DataGridView4: column 1 is each
' invoice's key, and ComboBox24 mirrors those keys. TextBox41 holds the key of the invoice being
' edited, and the ComboBox24 handler uses it to decide whether to warn before switching. New
' invoice numbers come from the Fatture table through numerofattura, which must fill TextBox75
' before AggiuntiFattura reads it. Amounts pass through NumeroConDecimali, and CalcolaImposta runs
' again whenever its rate or base text changes.
Imports MySql.Data.MySqlClient
Imports System.Security
Imports System.Security.Cryptography
Imports System.Xml.XPath
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' While the box is checked, Timer1 runs and the manual refresh button is disabled, so only one
    ''' refresh path is active at a time. Unchecking stops the timer, re-enables the button and runs
    ''' AggiornaVisulizzazioni2 once.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox24.CheckedChanged
        If CheckBox24.Checked = True Then
            Timer1.Start()
            Button13.Enabled = False
        Else
            Timer1.Stop()
            Button13.Enabled = True
            AggiornaVisulizzazioni2()
        End If
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        AggiornaVisulizzazioni()
    End Sub

    ''' <summary>
    ''' RadioButton3 and RadioButton4 toggle opposite sets: TextBox45 alone, or TextBox46 and
    ''' TextBox47 together. RadioButton5/6, 7/8 and 9/10 repeat the same pattern on their own boxes.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            TextBox45.Enabled = True
            TextBox46.Enabled = False
            TextBox47.Enabled = False
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            TextBox45.Enabled = False
            TextBox46.Enabled = True
            TextBox47.Enabled = True
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            TextBox54.Enabled = True
            TextBox53.Enabled = False
            TextBox52.Enabled = False
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            TextBox54.Enabled = False
            TextBox53.Enabled = True
            TextBox52.Enabled = True
        End If
    End Sub

    Private Sub RadioButton7_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            TextBox68.Enabled = True
            TextBox67.Enabled = False
            TextBox66.Enabled = False
        End If
    End Sub

    Private Sub RadioButton8_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If RadioButton8.Checked = True Then
            TextBox68.Enabled = False
            TextBox67.Enabled = True
            TextBox66.Enabled = True
        End If
    End Sub

    Private Sub RadioButton9_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            TextBox131.Enabled = True
            TextBox130.Enabled = False
            TextBox128.Enabled = False
        End If
    End Sub

    Private Sub RadioButton10_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            TextBox131.Enabled = False
            TextBox130.Enabled = True
            TextBox128.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character whose code Maius returns for it. The combo
    ''' still accepts free typing, unlike the combos whose KeyPress sets Handled.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    ''' <summary>
    ''' The chosen text is kept in VARCombobox2, and TextBox10 shows what RicavaPaese returns for
    ''' it. The ComboBox6, 7, 9 and 17 handlers follow the same pattern.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        VARCombobox2 = ComboBox2.Text
        TextBox10.Text = RicavaPaese(ComboBox2.Text)
    End Sub

    Private Sub ComboBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox6.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        VARCombobox6 = ComboBox6.Text
        TextBox42.Text = RicavaPaese(ComboBox6.Text)


    End Sub

    Private Sub ComboBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    ''' <summary>
    ''' A non-empty selection clears and disables TextBox55. This handler only disables it; it never
    ''' enables it again.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        VARCombobox7 = ComboBox7.Text

        If ComboBox7.Text <> "" Then
            TextBox55.Text = ""
            TextBox55.Enabled = False

        End If
        TextBox58.Text = RicavaPaese(ComboBox7.Text)

    End Sub

    Private Sub ComboBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        VARCombobox9 = ComboBox9.Text

        TextBox71.Text = RicavaPaese(ComboBox9.Text)
    End Sub

    ''' <summary>
    ''' Setting Handled discards every key, so the value can change only by choosing from the list.
    ''' </summary>
    Private Sub ComboBox17_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox17.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox17_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox17.SelectedIndexChanged
        TextBox134.Text = RicavaPaese(ComboBox17.Text)
    End Sub

    ''' <summary>
    ''' "NNNNN" is the placeholder that TextBox4_Leave writes back. Clearing it on entry lets the
    ''' user type without deleting it first.
    ''' </summary>
    Private Sub TextBox4_Enter(sender As Object, e As System.EventArgs) Handles TextBox4.Enter
        If TextBox4.Text = "NNNNN" Then
            TextBox4.Text = ""
        End If
    End Sub

    Private Sub TextBox6_Enter(sender As Object, e As System.EventArgs) Handles TextBox6.Enter
        If TextBox6.Text = "999999" Then
            TextBox6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Empty input first becomes "NNNNN", which is already five characters long and so is not
    ''' padded. Shorter input is left-padded with zeros to five characters: "7" becomes "00007" and
    ''' "123" becomes "00123". Input of five or more characters is left as typed.
    ''' </summary>
    Private Sub TextBox4_Leave(sender As Object, e As System.EventArgs) Handles TextBox4.Leave
        If TextBox4.Text = "" Then
            TextBox4.Text = "NNNNN"
        End If

        If TextBox4.TextLength = 1 Then
            TextBox4.Text = "0000" & TextBox4.Text
        End If
        If TextBox4.TextLength = 2 Then
            TextBox4.Text = "000" & TextBox4.Text
        End If
        If TextBox4.TextLength = 3 Then
            TextBox4.Text = "00" & TextBox4.Text
        End If
        If TextBox4.TextLength = 4 Then
            TextBox4.Text = "0" & TextBox4.Text
        End If
    End Sub

    ''' <summary>
    ''' Restores the "999999" placeholder that TextBox6_Enter clears.
    ''' </summary>
    Private Sub TextBox6_Leave(sender As Object, e As System.EventArgs) Handles TextBox6.Leave
        If TextBox6.Text = "" Then
            TextBox6.Text = "999999"
        End If
    End Sub

    ''' <summary>
    ''' Writes the "AAAA-MM-GG" placeholder back when the field is left empty. No handler here
    ''' clears it on entry.
    ''' </summary>
    Private Sub TextBox21_Leave(sender As Object, e As System.EventArgs) Handles TextBox21.Leave
        If TextBox21.Text = "" Then
            TextBox21.Text = "AAAA-MM-GG"
        End If
    End Sub

    Private Sub TextBox36_Leave(sender As Object, e As System.EventArgs) Handles TextBox36.Leave
        TextBox36.Text = NumeroConDecimali(TextBox36.Text)
    End Sub


    ''' <summary>
    ''' Returns the text with exactly two decimals after a dot; anything IsNumeric rejects,
    ''' including the empty string, becomes "0.00". A comma separator is turned into a dot before
    ''' the checks. Examples: "12" becomes "12.00", "12," becomes "12." and then "12.00", and "12,5"
    ''' becomes "12.50". Extra decimals are cut off without rounding, so "3.14159" gives "3.14".
    ''' </summary>
    Public Function NumeroConDecimali(Numero As String) As String
        Numero.Replace(".", ",")
        If IsNumeric(Numero) = False Then
            Numero = "0.00"
            Return Numero
        End If
        ' All checks below look for a dot, so a comma decimal must be converted first.
        Numero = Numero.Replace(",", ".")
        If Numero.Contains(".") = False Then
            Numero = Numero & ".00"
            Return Numero
        ElseIf Numero.EndsWith(".") Then
            Numero = Numero & "00"
            Return Numero
        ElseIf Numero.Chars(Numero.Length() - 2) = "." Then
            Numero = Numero & "0"
            Return Numero
        ElseIf Numero.Chars(Numero.Length() - 3) = "." Then
            Return Numero
        Else
            ' The string keeps everything up to two characters after the last dot, which truncates
            ' rather than rounds.
            Numero = Numero.Substring(0, Numero.LastIndexOf(".") + 3)
            Return Numero

        End If

    End Function

    ''' <summary>
    ''' Typing is blocked so only the listed codes can be chosen.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The description box is cleared first, so a code other than "SU" or "SM" leaves it empty
    ''' instead of showing a stale text. The ComboBox5 and ComboBox10 handlers work the same way.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        VARCombobox4 = ComboBox4.Text
        TextBox173.Text = ""
        If ComboBox4.Text = "SU" Then
            TextBox173.Text = "Socio Unico"
        End If
        If ComboBox4.Text = "SM" Then
            TextBox173.Text = "Più Soci"
        End If
    End Sub

    Private Sub ComboBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        VARCombobox5 = ComboBox5.Text
        TextBox174.Text = ""
        If ComboBox5.Text = "LS" Then
            TextBox174.Text = "In Liquidazione"
        End If
        If ComboBox5.Text = "LN" Then
            TextBox174.Text = "Non In Liquidazione"
        End If
    End Sub

    Private Sub ComboBox8_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox8.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString()
    End Sub

    ''' <summary>
    ''' TextBox59 can be edited only when the selected code is exactly "IT".
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        VARCombobox8 = ComboBox8.Text
        If ComboBox8.Text <> "IT" Then
            TextBox59.Enabled = False

        Else
            TextBox59.Enabled = True
        End If
    End Sub


    Private Sub ComboBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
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
    ''' Switches the batch to a single invoice. If more than one invoice is already listed, the user
    ''' must confirm. Answering No checks RadioButton12 instead, which runs its own handler, and
    ''' returns without touching the grid.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton11.CheckedChanged
        If RadioButton11.Checked = True Then
            If DataGridView4.RowCount > 1 Then
                If MsgBox("Continuando si perderanno tutte le fatture inserite nel lotto!!!" & vbNewLine & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    RadioButton12.Checked = True
                    Exit Sub
                End If


            End If
            Panel41.Enabled = False
            ' The grid and ComboBox24 are rebuilt around one new row: AggiuntiFattura adds that
            ' row and its key, then the combo is cleared and filled with "1". That value matches
            ' the key AggiuntiFattura gives the first row.
            NumericUpDown1.Value = 1
            DataGridView4.Rows.Clear()
            AggiuntiFattura()
            ' TextBox41 is cleared before the combo selection changes. With TextBox41 empty,
            ' ComboBox24_SelectedIndexChanged just adopts the new text and shows no unsaved-data
            ' prompt.
            TextBox175.Text = ""
            TextBox41.Text = ""
            ComboBox24.Items.Clear()
            ComboBox24.Enabled = False
            ComboBox24.Items.Add("1")
            ComboBox24.SelectedIndex = ComboBox24.SelectionStart
            Panel41.Visible = False

        Else
            ' Runs when RadioButton11 becomes unchecked, which happens when RadioButton12 is
            ' chosen. The batch panel is shown again.
            Panel41.Visible = True
        End If
    End Sub

    Private Sub RadioButton12_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton12.CheckedChanged
        If RadioButton12.Checked = True Then
            Panel41.Enabled = True
            TextBox175.Text = ""
            ComboBox24.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Adds one invoice and keeps NumericUpDown1 equal to the number of grid rows.
    ''' </summary>
    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        AggiuntiFattura()
        NumericUpDown1.Value = DataGridView4.RowCount
    End Sub

    ''' <summary>
    ''' Appends a grid row, then gives it the next free number plus an offset for the rows already
    ''' in the batch. With a stored maximum of 41, numerofattura writes 42. The first row gets 42 +
    ''' 1 - 1 = 42; the next call gets 42 again and adds 1, giving 43. Columns 0 and 1 receive the
    ''' row's position, and column 1 becomes the key also added to ComboBox24.
    ''' </summary>
    Private Sub AggiuntiFattura()

        DataGridView4.Rows.Add(1)
        numerofattura()
        TextBox75.Text = CInt(TextBox75.Text) + DataGridView4.RowCount - 1
        DataGridView4(0, DataGridView4.RowCount - 1).Value = DataGridView4.RowCount
        DataGridView4(1, DataGridView4.RowCount - 1).Value = DataGridView4.RowCount
        ' Column 2 uses whatever TextBox339 holds at this point. TextBox339 is refreshed from
        ' ComboBox66 only two lines later.
        DataGridView4(2, DataGridView4.RowCount - 1).Value = TextBox75.Text & TextBox339.Text
        DateTimePicker1.Value = Date.Today
        ComboBox24.Items.Add(DataGridView4(1, DataGridView4.RowCount - 1).Value)
        TextBox339.Text = ComboBox66.Text
    End Sub
    ''' <summary>
    ''' Writes the base invoice number into TextBox75. When NewNum is non-zero, NewNum is used
    ''' directly and the database is not touched. Otherwise the number is one more than the highest
    ''' stored number for the current year and the series in ComboBox66, or 1 when that year and
    ''' series have no rows.
    ''' </summary>
    Private Sub numerofattura()


        If NewNum = 0 Then


            Dim Alpha As Integer
            Dim myQuery As String
            Dim dataRead As MySqlDataReader
            Dim mysqlcmd As MySqlCommand
            Dim dataReader2 As MySqlDataReader
            Dim myQuery2 As String
            Dim mysqlcmd2 As MySqlCommand
            Dim anno As Date = Date.Now
            Dim anno1 As Integer = anno.Date.Year



            ' The shared connection is opened only if it is closed, and it is left open afterwards
            ' for later queries.
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            ' The year is joined into the SQL as an integer, while the series text goes through
            ' the @Numerazione parameter.
            myQuery = "SELECT count(*) FROM Fatture WHERE Anno=" & anno1 & " AND Numerazione=@Numerazione"
            mysqlcmd = New MySqlCommand(myQuery, objConnection)
            mysqlcmd.Parameters.AddWithValue("@Numerazione", ComboBox66.Text)
            dataRead = mysqlcmd.ExecuteReader
            dataRead.Read()
            Alpha = dataRead(0)
            dataRead.Close()

            ' Only when some row exists is max(numero) read, so a year or series with no invoices
            ' gives 0 + 1 = 1.
            If Alpha = 0 Then
                Alpha = Alpha
            Else
                myQuery2 = "SELECT max(numero) FROM Fatture WHERE Anno=" & anno1 & " AND Numerazione=@Numerazione"
                mysqlcmd2 = New MySqlCommand(myQuery2, objConnection)
                mysqlcmd2.Parameters.AddWithValue("@Numerazione", ComboBox66.Text)
                dataReader2 = mysqlcmd2.ExecuteReader
                dataReader2.Read()
                Alpha = dataReader2(0)
                dataReader2.Close()
            End If
            TextBox75.Text = Alpha + 1

        Else
            TextBox75.Text = NewNum
        End If

    End Sub


    ''' <summary>
    ''' Copies the clicked row's key from column 1 into TextBox176, which Button17 and
    ''' ControlloEliminaFattura use to pick the invoice to remove.
    ''' </summary>
    Private Sub DataGridView4_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        TextBox176.Text = DataGridView4(1, DataGridView4.CurrentRow.Index).Value

    End Sub

    Private Sub DataGridView4_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Removes the invoice whose key is in TextBox176. The removal runs only when
    ''' ControlloEliminaFattura returns False, meaning the key was found in DataGridView1, and the
    ''' user confirms. Invoices after the removed one are renumbered and ComboBox24 is rebuilt
    ''' without it.
    ''' </summary>
    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        Dim PresenteInDb As Boolean
        Dim i As Integer
        Dim SelezionePrima As Integer
        Dim SelezionaPrima As String
        Dim SelezionaDopo As String
        Dim SelezionaDopo2 As Integer
        If TextBox176.Text <> "" Then

            PresenteInDb = ControlloEliminaFattura()


            If PresenteInDb = False Then
                If MsgBox("Si è dedciso di rimuovere una fattura già compilata." & vbNewLine & "Continuando si perderanno tutti i dati relativi alla fattura " & TextBox176.Text & "." & vbNewLine & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                Else

                    If DataGridView4.RowCount > DataGridView4.CurrentRow.Index Then
                        ' Only the numbers move down: column 1 stays the key that the other
                        ' grids keep for each invoice. The number keeps its series letters.
                        For i = DataGridView4.CurrentRow.Index + 1 To DataGridView4.RowCount - 1
                            Dim Numero As Integer = Val(DataGridView4(2, i).Value)
                            ' Val reads the leading digits and Mid keeps the rest after them. For
                            ' example, "43/A" gives 43 and "/A", and the cell becomes "42/A".
                            DataGridView4(2, i).Value = Numero - 1 & Mid(DataGridView4(2, i).Value, Len(CStr(Numero)) + 1)
                        Next
                    End If
                    ' If another invoice is selected in ComboBox24, the combo is rebuilt without
                    ' the removed key and the same selection is found again. The removed row is
                    ' skipped by its index because it is still in the grid during the rebuild.
                    If ComboBox24.Text <> DataGridView4(1, DataGridView4.CurrentRow.Index).Value Then
                        SelezionaPrima = ComboBox24.Text
                        ComboBox24.Items.Clear()
                        For SelezionePrima = 0 To DataGridView4.RowCount - 1
                            If SelezionePrima <> DataGridView4.CurrentRow.Index Then ComboBox24.Items.Add(DataGridView4(1, SelezionePrima).Value)
                        Next
                        ComboBox24.SelectedIndex = ComboBox24.FindStringExact(SelezionaPrima)


                    Else

                        SelezionaDopo = ComboBox24.Text
                        ComboBox24.Items.Clear()

                        For SelezionaDopo2 = 0 To DataGridView4.RowCount - 1
                            If SelezionaDopo2 <> DataGridView4.CurrentRow.Index Then ComboBox24.Items.Add(DataGridView4(1, SelezionaDopo2).Value)
                        Next
                        ' The removed invoice was the selected one, so TextBox41 is cleared first.
                        ' The next selection is then adopted without the unsaved-data prompt.
                        TextBox41.Text = ""
                        If ComboBox24.Items.Count > 0 Then ComboBox24.SelectedIndex = ComboBox24.SelectionStart
                    End If
                    ' The row is removed last, because every earlier step uses CurrentRow.Index to
                    ' find it.
                    DataGridView4.Rows.RemoveAt(DataGridView4.CurrentRow.Index)

                    TextBox176.Text = ""
                End If
            End If


        Else
            MsgBox("Nessuna Fattura Selezionata.", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Returns True when DataGridView1 has no rows or none of its column-1 values equals
    ''' TextBox176. Returns False as soon as a match is found. Button17 relies on this inverted
    ''' meaning.
    ''' </summary>
    Public Function ControlloEliminaFattura() As Object
        Dim i As Integer
        Dim FatturaEliminata As Boolean
        Dim NRow As Integer
        NRow = DataGridView1.RowCount
        If NRow = 0 Then
            FatturaEliminata = True
            Return FatturaEliminata
        End If
        FatturaEliminata = False
        For i = 0 To NRow - 1
            If DataGridView1(1, i).Value = TextBox176.Text Then
                FatturaEliminata = False
                Return FatturaEliminata
            End If
        Next
        FatturaEliminata = True
        Return FatturaEliminata
    End Function

    Private Sub Panel42_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel42.Paint

    End Sub

    Private Sub ComboBox24_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox24.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox41 holds the invoice currently being edited. If the selection changes to another
    ''' invoice, the user must confirm the loss of unsaved data. On No, the old item is selected
    ''' again; that re-raises this event, but the item then equals TextBox41, so no prompt repeats.
    ''' </summary>
    Private Sub ComboBox24_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox24.SelectedIndexChanged

        If TextBox41.Text <> "" Then

            If ComboBox24.SelectedItem <> TextBox41.Text Then
                If MsgBox("Attenzione!!!" & vbNewLine & "Cambiando la fattura selezionata si perderanno" & vbNewLine & "i dati non inseriti della precedente fattura selezionata." & vbNewLine & "Continuare?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TextBox41.Text = ComboBox24.Text
                Else
                    ComboBox24.SelectedIndex = ComboBox24.FindStringExact(TextBox41.Text)

                End If

            End If
        Else
            ' With nothing yet recorded, the selection is adopted silently. RadioButton11 and
            ' Button17 rely on this after clearing TextBox41.
            TextBox41.Text = ComboBox24.Text
        End If
    End Sub

    Private Sub ComboBox25_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox25.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Filling TextBox178 resets the base in TextBox179 to "0.00", which triggers CalcolaImposta
    ''' through TextBox179_TextChanged. It also enables TextBox183. Emptying TextBox178 disables and
    ''' clears TextBox183.
    ''' </summary>
    Private Sub TextBox178_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox178.TextChanged
        If TextBox178.Text <> "" Then
            TextBox179.Text = "0.00"
            TextBox183.Enabled = True
        Else
            TextBox183.Enabled = False
            TextBox183.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The "0.00" clearing on Enter pairs with NumeroConDecimali on Leave. A field left empty gets
    ''' "0.00" back, because IsNumeric rejects an empty string.
    ''' </summary>
    Private Sub TextBox166_Enter(sender As Object, e As System.EventArgs) Handles TextBox166.Enter
        If TextBox166.Text = "0.00" Then
            TextBox166.Text = ""
        End If
    End Sub

    Private Sub TextBox180_Enter(sender As Object, e As System.EventArgs) Handles TextBox180.Enter
        If TextBox180.Text = "0.00" Then
            TextBox180.Text = ""
        End If
    End Sub

    Private Sub TextBox177_Enter(sender As Object, e As System.EventArgs) Handles TextBox177.Enter
        If TextBox177.Text = "0.00" Then
            TextBox177.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' After formatting, the value is copied into TextBox179, whose TextChanged handler
    ''' recalculates the tax. ControlloDatiRiepilogo then updates Panel54 from the new value.
    ''' </summary>
    Private Sub TextBox166_Leave(sender As Object, e As System.EventArgs) Handles TextBox166.Leave
        TextBox166.Text = NumeroConDecimali(TextBox166.Text)
        TextBox179.Text = TextBox166.Text
        ControlloDatiRiepilogo()

    End Sub

    Private Sub TextBox166_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox166.TextChanged
    End Sub

    Private Sub TextBox168_Leave(sender As Object, e As System.EventArgs) Handles TextBox168.Leave

        ControlloDatiRiepilogo()
    End Sub

    Private Sub TextBox168_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox168.TextChanged
    End Sub
    ''' <summary>
    ''' Panel54 is disabled only while TextBox166 is exactly "0.00" and TextBox168 is empty. Any
    ''' other combination enables it.
    ''' </summary>
    Private Sub ControlloDatiRiepilogo()
        If TextBox166.Text = "0.00" And TextBox168.Text = "" Then
            Panel54.Enabled = False
        Else
            Panel54.Enabled = True
        End If
    End Sub

    Private Sub TextBox179_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox179.TextChanged
        CalcolaImposta()

    End Sub


    Private Sub TextBox181_Leave(sender As Object, e As System.EventArgs) Handles TextBox181.Leave

    End Sub

    Private Sub TextBox181_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox181.TextChanged
        CalcolaImposta()
    End Sub
    ''' <summary>
    ''' Tax = rate in TextBox181 / 100 × base in TextBox179, formatted to two decimals into
    ''' TextBox182. Dots become commas before CDbl, so parsing assumes a comma decimal separator.
    ''' Example: rate "22" and base "150.00" give 33, shown as "33.00". Any parse failure, such as
    ''' an empty field, is swallowed and leaves TextBox182 unchanged.
    ''' </summary>
    Private Sub CalcolaImposta()
        Try

            ' The division by 100 comes first, so 22 / 100 × 150 = 0.22 × 150 = 33.
            Dim Risultato As Double = (CDbl(TextBox181.Text.Replace(".", ",")) / 100 * CDbl(TextBox179.Text.Replace(".", ",")))
            TextBox182.Text = NumeroConDecimali(Risultato.ToString().Replace(",.", "."))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The amount fields that follow are normalized the same way on Leave, and each one's Enter
    ''' handler clears a "0.00" value.
    ''' </summary>
    Private Sub TextBox76_Leave(sender As Object, e As System.EventArgs) Handles TextBox76.Leave
        TextBox76.Text = NumeroConDecimali(TextBox76.Text)
    End Sub

    Private Sub TextBox76_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox76.TextChanged


    End Sub

    Private Sub TextBox77_Leave(sender As Object, e As System.EventArgs) Handles TextBox77.Leave
        TextBox77.Text = NumeroConDecimali(TextBox77.Text)

    End Sub

    Private Sub TextBox77_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox77.TextChanged

    End Sub

    Private Sub TextBox79_Leave(sender As Object, e As System.EventArgs) Handles TextBox79.Leave
        TextBox79.Text = NumeroConDecimali(TextBox79.Text)
    End Sub

    Private Sub TextBox79_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox79.TextChanged

    End Sub

    Private Sub TextBox87_Leave(sender As Object, e As System.EventArgs) Handles TextBox87.Leave
        TextBox87.Text = NumeroConDecimali(TextBox87.Text)
    End Sub

    Private Sub TextBox87_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox87.TextChanged

    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on the Leave event, when focus moves away, not when the
    ''' mouse leaves.
    ''' </summary>
    Private Sub TextBox90_MouseLeave(sender As Object, e As System.EventArgs) Handles TextBox90.Leave
        TextBox90.Text = NumeroConDecimali(TextBox90.Text)
    End Sub

    Private Sub TextBox90_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox90.TextChanged

    End Sub

    Private Sub TextBox89_Leave(sender As Object, e As System.EventArgs) Handles TextBox89.Leave
        TextBox89.Text = NumeroConDecimali(TextBox89.Text)
    End Sub

    Private Sub TextBox89_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox89.TextChanged

    End Sub

    Private Sub TextBox88_Leave(sender As Object, e As System.EventArgs) Handles TextBox88.Leave
        TextBox88.Text = NumeroConDecimali(TextBox88.Text)
    End Sub

    Private Sub TextBox88_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox88.TextChanged

    End Sub

    Private Sub TextBox83_Leave(sender As Object, e As System.EventArgs) Handles TextBox83.Leave
        TextBox83.Text = NumeroConDecimali(TextBox83.Text)
    End Sub

    Private Sub TextBox83_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox83.TextChanged

    End Sub

    Private Sub TextBox82_Leave(sender As Object, e As System.EventArgs) Handles TextBox82.Leave
        TextBox82.Text = NumeroConDecimali(TextBox82.Text)
    End Sub

    Private Sub TextBox82_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox82.TextChanged

    End Sub

    Private Sub TextBox81_Leave(sender As Object, e As System.EventArgs) Handles TextBox81.Leave
        TextBox81.Text = NumeroConDecimali(TextBox81.Text)
    End Sub

    Private Sub TextBox81_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox81.TextChanged

    End Sub

    Private Sub TextBox84_Leave(sender As Object, e As System.EventArgs) Handles TextBox84.Leave
        TextBox84.Text = NumeroConDecimali(TextBox84.Text)
    End Sub

    Private Sub TextBox84_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox84.TextChanged

    End Sub

    Private Sub TextBox76_Enter(sender As Object, e As System.EventArgs) Handles TextBox76.Enter
        If TextBox76.Text = "0.00" Then
            TextBox76.Text = ""
        End If

    End Sub

    Private Sub TextBox77_Enter(sender As Object, e As System.EventArgs) Handles TextBox77.Enter
        If TextBox77.Text = "0.00" Then
            TextBox77.Text = ""
        End If

    End Sub

    Private Sub TextBox79_Enter(sender As Object, e As System.EventArgs) Handles TextBox79.Enter
        If TextBox79.Text = "0.00" Then
            TextBox79.Text = ""
        End If

    End Sub

    Private Sub TextBox157_Enter(sender As Object, e As System.EventArgs) Handles TextBox157.Enter
        If TextBox157.Text = "0.00" Then
            TextBox157.Text = ""
        End If
    End Sub

    Private Sub TextBox87_Enter(sender As Object, e As System.EventArgs) Handles TextBox87.Enter
        If TextBox87.Text = "0.00" Then
            TextBox87.Text = ""
        End If

    End Sub

    Private Sub TextBox90_Enter(sender As Object, e As System.EventArgs) Handles TextBox90.Enter
        If TextBox90.Text = "0.00" Then
            TextBox90.Text = ""
        End If
    End Sub

    Private Sub TextBox83_Enter(sender As Object, e As System.EventArgs) Handles TextBox83.Enter
        If TextBox83.Text = "0.00" Then
            TextBox83.Text = ""
        End If
    End Sub

    Private Sub TextBox82_Enter(sender As Object, e As System.EventArgs) Handles TextBox82.Enter
        If TextBox82.Text = "0.00" Then
            TextBox82.Text = ""
        End If
    End Sub

    Private Sub TextBox81_Enter(sender As Object, e As System.EventArgs) Handles TextBox81.Enter
        If TextBox81.Text = "0.00" Then
            TextBox81.Text = ""
        End If
    End Sub

    Private Sub TextBox84_Enter(sender As Object, e As System.EventArgs) Handles TextBox84.Enter
        If TextBox84.Text = "0.00" Then
            TextBox84.Text = ""
        End If
    End Sub

    Private Sub TextBox89_Enter(sender As Object, e As System.EventArgs) Handles TextBox89.Enter
        If TextBox89.Text = "0.00" Then
            TextBox89.Text = ""
        End If
    End Sub

    Private Sub TextBox88_Enter(sender As Object, e As System.EventArgs) Handles TextBox88.Enter
        If TextBox88.Text = "0.00" Then
            TextBox88.Text = ""
        End If
    End Sub

    Private Sub TextBox164_Enter(sender As Object, e As System.EventArgs) Handles TextBox164.Enter
        If TextBox164.Text = "0.00" Then
            TextBox164.Text = ""
        End If
    End Sub

    Private Sub TextBox163_Enter(sender As Object, e As System.EventArgs) Handles TextBox163.Enter
        If TextBox163.Text = "0.00" Then
            TextBox163.Text = ""
        End If
    End Sub

    Private Sub TextBox169_Enter(sender As Object, e As System.EventArgs) Handles TextBox169.Enter
        If TextBox169.Text = "0.00" Then
            TextBox169.Text = ""
        End If
    End Sub

    Private Sub TextBox190_Enter(sender As Object, e As System.EventArgs) Handles TextBox190.Enter
        If TextBox190.Text = "0.00" Then
            TextBox190.Text = ""
        End If
    End Sub

    Private Sub TextBox200_Enter(sender As Object, e As System.EventArgs) Handles TextBox200.Enter
        If TextBox200.Text = "0.00" Then
            TextBox200.Text = ""
        End If
    End Sub

    Private Sub TextBox202_Enter(sender As Object, e As System.EventArgs) Handles TextBox202.Enter
        If TextBox202.Text = "0.00" Then
            TextBox202.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The value is normalized before CalcolaPrezzoTotaleLinea runs, so that method reads the
    ''' two-decimal text.
    ''' </summary>
    Private Sub TextBox157_Leave(sender As Object, e As System.EventArgs) Handles TextBox157.Leave
        TextBox157.Text = NumeroConDecimali(TextBox157.Text)
        CalcolaPrezzoTotaleLinea()
    End Sub

    ''' <summary>
    ''' TextBox158 is cleared and locked while TextBox157 is exactly "0.00". Any other text,
    ''' including the empty text while typing, enables it.
    ''' </summary>
    Private Sub TextBox157_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox157.TextChanged
        If TextBox157.Text = "0.00" Then
            TextBox158.Text = ""
            TextBox158.Enabled = False
        Else
            TextBox158.Enabled = True
        End If
    End Sub

    Private Sub TextBox162_Enter(sender As Object, e As System.EventArgs) Handles TextBox162.Enter
        If TextBox162.Text = "0.00" Then
            TextBox162.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same order as TextBox157_Leave: format first, then recompute the line total.
    ''' </summary>
    Private Sub TextBox162_Leave(sender As Object, e As System.EventArgs) Handles TextBox162.Leave
        TextBox162.Text = NumeroConDecimali(TextBox162.Text)
        CalcolaPrezzoTotaleLinea()
    End Sub

End Class
