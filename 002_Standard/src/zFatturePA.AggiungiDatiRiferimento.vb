' Copies values typed into the form's input controls into in-memory DataGridView tables, one grid
' per kind of data. Each Add button checks its required inputs, calls an Aggiungi method that
' appends one row, then calls a Reset method that restores blanks or placeholder masks such as
' AAAA-MM-GG. Every row stores the current invoice key from TextBox41 in column 1, so one grid
' holds rows of many invoices and lookups filter on that column. DDT rows feed the Vettore rows:
' adding or removing a DDT rebuilds ComboBox25 from the DDT numbers of the current invoice, and a
' Vettore row needs a number chosen there. Right-clicking a row removes it after confirmation, and
' the date pickers write dash-separated date text into paired text boxes.
Imports MySql.Data.MySqlClient
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A row is added only when ComboBox60 has text. The add must run before the reset, because
    ''' AggiungiDatiConvenzione reads the same controls that ResetDatiConvenzione clears.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If (ComboBox60.Text <> "") Then
            AggiungiDatiConvenzione()
            ResetDatiConvenzione()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Appends one row to DataGridView9 in this column order: ID, invoice key, ComboBox60, then
    ''' TextBox109 down to TextBox105. Column 0 is RowCount - 1 read after the add, so a grid that
    ''' held 2 rows gives the new row ID 2. The text boxes are copied as they stand, so an untouched
    ''' mask such as AAAA-NN is stored as is.
    ''' </summary>
    Private Sub AggiungiDatiConvenzione()
        Me.DataGridView9.Rows.Add(1)
        Me.DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = DataGridView9.RowCount - 1
        Me.DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = TextBox41.Text
        Me.DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = ComboBox60.Text
        Me.DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = TextBox109.Text
        Me.DataGridView9.Item(4, DataGridView9.RowCount - 1).Value = TextBox108.Text
        Me.DataGridView9.Item(5, DataGridView9.RowCount - 1).Value = TextBox107.Text
        Me.DataGridView9.Item(6, DataGridView9.RowCount - 1).Value = TextBox106.Text
        Me.DataGridView9.Item(7, DataGridView9.RowCount - 1).Value = TextBox105.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage17

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Puts the Convenzione inputs back to their starting state so that the next row starts clean.
    ''' </summary>
    Private Sub ResetDatiConvenzione()
        Try
            ' This selects the list item whose index equals the combo's caret position. If that
            ' index is not valid for the list, for example when the list is empty, the setter
            ' throws and the Catch blanks the text instead.
            ComboBox60.SelectedIndex = ComboBox60.SelectionStart
        Catch ex As Exception
            ComboBox60.Text = ""
        End Try
        ' These mask texts show the expected format. An Add that follows without edits copies the
        ' masks into the grid.
        TextBox109.Text = "AAAA-NN"
        TextBox108.Text = "AAAA-MM-GG"
        TextBox107.Text = ""
        TextBox106.Text = ""
        TextBox105.Text = ""
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same guard and order as Button4_Click, applied to ComboBox57 and DataGridView10.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If (ComboBox57.Text <> "") Then
            AggiungiDatiRicezione()
            ResetDatiRicezione()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Same layout as AggiungiDatiConvenzione: ID, invoice key, ComboBox57, then TextBox115 down to
    ''' TextBox111 in columns 3 to 7.
    ''' </summary>
    Private Sub AggiungiDatiRicezione()
        Me.DataGridView10.Rows.Add(1)
        Me.DataGridView10.Item(0, DataGridView10.RowCount - 1).Value = DataGridView10.RowCount - 1
        Me.DataGridView10.Item(1, DataGridView10.RowCount - 1).Value = TextBox41.Text
        Me.DataGridView10.Item(2, DataGridView10.RowCount - 1).Value = ComboBox57.Text
        Me.DataGridView10.Item(3, DataGridView10.RowCount - 1).Value = TextBox115.Text
        Me.DataGridView10.Item(4, DataGridView10.RowCount - 1).Value = TextBox114.Text
        Me.DataGridView10.Item(5, DataGridView10.RowCount - 1).Value = TextBox113.Text
        Me.DataGridView10.Item(6, DataGridView10.RowCount - 1).Value = TextBox112.Text
        Me.DataGridView10.Item(7, DataGridView10.RowCount - 1).Value = TextBox111.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage18

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub
    ''' <summary>
    ''' The Try/Catch has the same index fallback as ResetDatiConvenzione. The masks go back into
    ''' TextBox115 and TextBox114.
    ''' </summary>
    Private Sub ResetDatiRicezione()
        Try
            ComboBox57.SelectedIndex = ComboBox57.SelectionStart
        Catch ex As Exception
            ComboBox57.Text = ""
        End Try
        TextBox115.Text = "AAAA-NN"
        TextBox114.Text = "AAAA-MM-GG"
        TextBox113.Text = ""
        TextBox112.Text = ""
        TextBox111.Text = ""
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same guard and order as Button4_Click, applied to ComboBox59 and DataGridView11.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If (ComboBox59.Text <> "") Then
            AggiungiDatiFattureCollegate()
            ResetDatiFattureCollegate()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Same eight-column layout as the other reference grids, taken from ComboBox59 and TextBox121
    ''' down to TextBox117.
    ''' </summary>
    Private Sub AggiungiDatiFattureCollegate()
        Me.DataGridView11.Rows.Add(1)
        Me.DataGridView11.Item(0, DataGridView11.RowCount - 1).Value = DataGridView11.RowCount - 1
        Me.DataGridView11.Item(1, DataGridView11.RowCount - 1).Value = TextBox41.Text
        Me.DataGridView11.Item(2, DataGridView11.RowCount - 1).Value = ComboBox59.Text
        Me.DataGridView11.Item(3, DataGridView11.RowCount - 1).Value = TextBox121.Text
        Me.DataGridView11.Item(4, DataGridView11.RowCount - 1).Value = TextBox120.Text
        Me.DataGridView11.Item(5, DataGridView11.RowCount - 1).Value = TextBox119.Text
        Me.DataGridView11.Item(6, DataGridView11.RowCount - 1).Value = TextBox118.Text
        Me.DataGridView11.Item(7, DataGridView11.RowCount - 1).Value = TextBox117.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage19

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Restores the FattureCollegate inputs in the same way as the other Reset methods.
    ''' </summary>
    Private Sub ResetDatiFattureCollegate()
        Try
            ComboBox59.SelectedIndex = ComboBox59.SelectionStart
        Catch ex As Exception
            ComboBox59.Text = ""
        End Try
        TextBox121.Text = "AAAA-NN"
        TextBox120.Text = "AAAA-MM-GG"
        TextBox119.Text = ""
        TextBox118.Text = ""
        TextBox117.Text = ""
        Exit Sub
    End Sub
    ''' <summary>
    ''' Non-numeric text is cleared. Numeric text goes through Int, which rounds down, so 3.7
    ''' becomes 3 and -2.5 becomes -3. Button7_Click can therefore expect a whole number or an empty
    ''' box.
    ''' </summary>
    Private Sub TextBox123_Leave(sender As Object, e As EventArgs) Handles TextBox123.Leave
        If (Not IsNumeric(TextBox123.Text)) Then
            TextBox123.Text = ""
        Else
            TextBox123.Text = Int(TextBox123.Text).ToString
        End If
        Exit Sub
    End Sub
    Private Sub TextBox123_TextChanged(sender As Object, e As EventArgs) Handles TextBox123.TextChanged

    End Sub
    ''' <summary>
    ''' Clicking the button moves focus off TextBox123, so its Leave handler has already normalised
    ''' the value. An empty box here means either nothing was typed or the input was not numeric.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If (TextBox123.Text <> "") Then
            AggiungiDatiSAL()
            TextBox123.Text = ""
        Else
            MsgBox("Nessuna Fase Indicata!" + vbCrLf + "(Inserire un numero progressivo che identifica la fase di avanzamento.", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' DataGridView12 has only three filled columns: ID, invoice key, and the phase number from
    ''' TextBox123.
    ''' </summary>
    Private Sub AggiungiDatiSAL()
        Me.DataGridView12.Rows.Add(1)
        Me.DataGridView12.Item(0, DataGridView12.RowCount - 1).Value = DataGridView12.RowCount - 1
        Me.DataGridView12.Item(1, DataGridView12.RowCount - 1).Value = TextBox41.Text
        Me.DataGridView12.Item(2, DataGridView12.RowCount - 1).Value = TextBox123.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage20

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub
    Private Sub DataGridView12_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView12.CellMouseDown
        ' RowIndex is -1 for a click on the column header, so this check keeps header clicks away
        ' from the removal.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' The row removed is the one under the pointer; right-click does not move CurrentRow.
            If MsgBox("ATTENZIONE!!!" + vbCrLf + "Eliminare Dati SAL ID_Riga " & Me.DataGridView12.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = vbYes Then
                DataGridView12.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        ' The date counts as missing while it still shows the AAAA-MM-GG mask. TextBox185 must
        ' also be non-empty.
        If (TextBox187.Text <> "AAAA-MM-GG") And (TextBox185.Text <> "") Then
            ' Only one Veicoli row is allowed per invoice. If one exists, the user can replace it
            ' or leave the grid unchanged.
            If (FattibilitaInserimentoDatiVeicoli() = True) Then
                AggiungiDatiVeicoli()
                ResetDatiVeicoli()
            Else
                If (MsgBox("I Dati Veicoli della fattura " + TextBox41.Text + " risultano già inseriti." + vbCrLf + "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                    ' The loop walks from the last row up, because removing a row shifts the
                    ' indexes of the rows below it. Walking upward means no matching row is
                    ' skipped.
                    For riga = DataGridView19.RowCount - 1 To 0 Step -1
                        If DataGridView19.Item(1, riga).Value = TextBox41.Text Then
                            DataGridView19.Rows.RemoveAt(riga)
                        End If
                    Next
                    AggiungiDatiVeicoli()
                    ResetDatiVeicoli()
                End If
            End If
        Else
            MsgBox("Dati insufficienti per l'inserimento.", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Returns False as soon as any row in DataGridView19 carries the current invoice key, and True
    ''' when none does, including when the grid is empty.
    ''' </summary>
    Function FattibilitaInserimentoDatiVeicoli()
        For riga = 0 To DataGridView19.RowCount - 1
            If DataGridView19.Item(1, riga).Value = TextBox41.Text Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Writes ID, invoice key, the date from TextBox187 and the value from TextBox185. The caller
    ''' has already made sure no other row for this invoice remains.
    ''' </summary>
    Private Sub AggiungiDatiVeicoli()
        Me.DataGridView19.Rows.Add(1)
        Me.DataGridView19.Item(0, DataGridView19.RowCount - 1).Value = DataGridView19.RowCount - 1
        Me.DataGridView19.Item(1, DataGridView19.RowCount - 1).Value = TextBox41.Text
        Me.DataGridView19.Item(2, DataGridView19.RowCount - 1).Value = TextBox187.Text
        Me.DataGridView19.Item(3, DataGridView19.RowCount - 1).Value = TextBox185.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage8

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Puts back the date mask that Button19_Click tests against.
    ''' </summary>
    Private Sub ResetDatiVeicoli()
        TextBox187.Text = "AAAA-MM-GG"
        TextBox185.Text = ""
        Exit Sub
    End Sub
    Private Sub DataGridView19_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView19.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' The confirmation shows the row's column 0 ID, so the user can check which row will
            ' go.
            If MsgBox("ATTENZIONE!!!" + vbCrLf + "Eliminare Dati Veicoli ID_Riga " & Me.DataGridView19.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = vbYes Then
                DataGridView19.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub
    Private Sub DataGridView13_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView13.CellMouseDown
        ' The RowIndex check keeps clicks on the column header from removing anything.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" + vbCrLf + "Eliminare il DDT ID_Riga " & Me.DataGridView13.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = vbYes Then
                DataGridView13.Rows.RemoveAt(e.RowIndex)
                ' The DDT list in ComboBox25 is rebuilt so it stops offering the number of the
                ' removed row.
                AssegnaNumeroDDT()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The checkbox state decides whether Panel55 and its child controls accept input.
    ''' </summary>
    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged
        If CheckBox26.Checked = True Then
            Panel55.Enabled = True
        Else
            Panel55.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Marking every key press as handled throws away typed characters. The text therefore comes
    ''' from picking a list item or from Button54 clearing it.
    ''' </summary>
    Private Sub ComboBox64_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox64.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox64_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox64.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Builds the date as year-month-day with month and day padded to two digits. Month 3 and day 7
    ''' give -03-07, while month 11 and day 25 give -11-25.
    ''' </summary>
    Private Sub DateTimePicker12_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker12.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker12.Value.Month < 10 Then mese = "0"
        If (DateTimePicker12.Value.Day < 10) Then giorno = "0"
        TextBox127.Text = DateTimePicker12.Value.Year & "-" & mese & DateTimePicker12.Value.Month & "-" & giorno & DateTimePicker12.Value.Day
    End Sub
    ''' <summary>
    ''' Same formatting as DateTimePicker12, written to TextBox144. TextBox144 becomes column 20 of
    ''' the Vettore row.
    ''' </summary>
    Private Sub DateTimePicker14_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker14.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker14.Value.Month < 10 Then mese = "0"
        If (DateTimePicker14.Value.Day < 10) Then giorno = "0"
        TextBox144.Text = DateTimePicker14.Value.Year & "-" & mese & DateTimePicker14.Value.Month & "-" & giorno & DateTimePicker14.Value.Day
    End Sub
    ''' <summary>
    ''' Same formatting as DateTimePicker12, written to TextBox154.
    ''' </summary>
    Private Sub DateTimePicker13_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker13.ValueChanged
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker13.Value.Month < 10 Then mese = "0"
        If (DateTimePicker13.Value.Day < 10) Then giorno = "0"
        TextBox154.Text = DateTimePicker13.Value.Year & "-" & mese & DateTimePicker13.Value.Month & "-" & giorno & DateTimePicker13.Value.Day
    End Sub
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Either field is enough, because Or needs only one condition to be true. A DDT can be
        ' saved with a number from TextBox129 and no date, or with a date and an empty number.
        If (TextBox129.Text <> "") Or (TextBox127.Text <> "AAAA-MM-GG") Then
            AggiungiDDT()
            ResetDDT()
            ' AssegnaNumeroDDT runs after the add, so the new DDT number already appears in
            ' ComboBox25 for the Vettore section.
            AssegnaNumeroDDT()
        Else
            MsgBox("Dati insufficienti!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox25 from column 2 of every DataGridView13 row whose invoice key matches
    ''' TextBox41, keeping grid order. When no row matches, the list stays empty and the selection
    ''' fallback blanks the text.
    ''' </summary>
    Private Sub AssegnaNumeroDDT()
        Dim NumeroDDT As Integer = 0
        Me.ComboBox25.Items.Clear()
        For riga = 0 To DataGridView13.RowCount - 1
            If (DataGridView13.Item(1, riga).Value = TextBox41.Text) Then
                ' Converts the cell value to Integer before adding it, so the list holds numbers
                ' and not the raw cell objects.
                NumeroDDT = DataGridView13.Item(2, riga).Value
                Me.ComboBox25.Items.Add(NumeroDDT)
            End If
        Next
        Try
            ' Same caret-position selection and fallback as in the Reset methods.
            ComboBox25.SelectedIndex = ComboBox25.SelectionStart
        Catch ex As Exception
            ComboBox25.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Finds the highest numeric DDT number in column 2 and stores one more. Cells that are not
    ''' numeric are ignored. An empty grid gives 1, and existing numbers 1, 4 and 2 give 5.
    ''' </summary>
    Private Sub AggiungiDDT()
        Dim NumeroNuovo As Integer = 0
        For riga = 0 To DataGridView13.RowCount - 1
            If IsNumeric(DataGridView13.Item(2, riga).Value) AndAlso CInt(DataGridView13.Item(2, riga).Value) > NumeroNuovo Then NumeroNuovo = CInt(DataGridView13.Item(2, riga).Value)
        Next
        Me.DataGridView13.Rows.Add(1)
        Me.DataGridView13.Item(0, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount - 1
        Me.DataGridView13.Item(1, DataGridView13.RowCount - 1).Value = TextBox41.Text
        ' The DDT number is one more than the highest DDT number already in the grid. It
        ' counts across every invoice, not only this one, and it is not renumbered after a
        ' removal.
        Me.DataGridView13.Item(2, DataGridView13.RowCount - 1).Value = NumeroNuovo + 1
        Me.DataGridView13.Item(3, DataGridView13.RowCount - 1).Value = TextBox129.Text
        Me.DataGridView13.Item(4, DataGridView13.RowCount - 1).Value = TextBox127.Text
        Me.DataGridView13.Item(5, DataGridView13.RowCount - 1).Value = ComboBox64.Text

        ' Switches TabControl9 and TabControl4 to the pages named here after every DDT add.
        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage21

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clears the number, restores the date mask, and resets ComboBox64 through the same index
    ''' fallback as the other combos.
    ''' </summary>
    Private Sub ResetDDT()
        TextBox129.Text = ""
        TextBox127.Text = "AAAA-MM-GG"
        Try
            ComboBox64.SelectedIndex = ComboBox64.SelectionStart
        Catch ex As Exception
            ComboBox64.Text = ""
        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clears ComboBox64 by code, which is the way to empty it since its KeyPress handler discards
    ''' typed characters.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        ComboBox64.Text = ""
    End Sub
    ''' <summary>
    ''' The mask is removed when the box gets focus, so the user types into an empty field.
    ''' </summary>
    Private Sub TextBox127_Enter(sender As Object, e As EventArgs) Handles TextBox127.Enter
        If (TextBox127.Text = "AAAA-MM-GG") Then TextBox127.Text = ""
    End Sub
    ''' <summary>
    ''' An empty box gets the mask back on leaving. Button8_Click then treats the mask as a missing
    ''' date.
    ''' </summary>
    Private Sub TextBox127_Leave(sender As Object, e As EventArgs) Handles TextBox127.Leave
        If (TextBox127.Text = "") Then TextBox127.Text = "AAAA-MM-GG"
    End Sub
    Private Sub TextBox127_TextChanged(sender As Object, e As EventArgs) Handles TextBox127.TextChanged

    End Sub
    Private Sub DataGridView12_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView12.CellContentClick

    End Sub
    Private Sub DataGridView13_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView13.CellContentClick

    End Sub
    Private Sub ComboBox25_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox25.SelectedIndexChanged

    End Sub
    Private Sub TextBox145_TextChanged(sender As Object, e As EventArgs) Handles TextBox145.TextChanged

    End Sub
    Private Sub CheckBox49_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox49.CheckedChanged
        If CheckBox49.Checked = True Then
            Panel109.Enabled = True
        Else
            Panel109.Enabled = False
        End If
    End Sub
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        ' A Vettore row must point at a DDT number. ComboBox25 only offers numbers of the current
        ' invoice, so this check fails until a DDT has been added.
        If (ComboBox25.Text <> "") Then
            AggiungiDatiVettore()
            ResetDatiVettore()
        Else
            MsgBox("Nessun DDT Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Clears every Vettore input. The three date fields get their masks back, TextBox143 and
    ''' TextBox146 with a time part and TextBox144 as a plain date.
    ''' </summary>
    Private Sub ResetDatiVettore()
        Try
            ComboBox25.SelectedIndex = ComboBox25.SelectionStart
        Catch ex As Exception
            ComboBox25.Text = ""
        End Try
        ComboBox17.Text = ""
        TextBox133.Text = ""
        TextBox132.Text = ""
        TextBox131.Text = ""
        TextBox130.Text = ""
        TextBox128.Text = ""
        TextBox126.Text = ""
        TextBox124.Text = ""
        TextBox135.Text = ""
        TextBox136.Text = ""
        TextBox137.Text = ""
        TextBox138.Text = ""
        TextBox139.Text = ""
        TextBox140.Text = ""
        TextBox141.Text = ""
        TextBox142.Text = ""
        TextBox143.Text = "AAAA-MM-GGTHH:MM:SS"
        TextBox144.Text = "AAAA-MM-GG"
        TextBox145.Text = ""
        TextBox152.Text = ""
        TextBox151.Text = ""
        TextBox150.Text = ""
        TextBox149.Text = ""
        TextBox148.Text = ""
        Try
            ComboBox65.SelectedIndex = ComboBox65.SelectionStart
        Catch ex As Exception
            ComboBox65.Text = ""
        End Try
        TextBox146.Text = "AAAA-MM-GGTHH:MM:SS"
    End Sub
    ''' <summary>
    ''' Fills 29 columns. Columns 0 to 2 are ID, invoice key and the DDT number from ComboBox25.
    ''' Columns 3 to 28 follow ComboBox17, the text boxes in the order shown, ComboBox65 and
    ''' TextBox146. Changing a column index here must match the layout of DataGridView14.
    ''' </summary>
    Private Sub AggiungiDatiVettore()
        Me.DataGridView14.Rows.Add(1)
        Me.DataGridView14.Item(0, DataGridView14.RowCount - 1).Value = DataGridView14.RowCount - 1
        Me.DataGridView14.Item(1, DataGridView14.RowCount - 1).Value = TextBox41.Text
        Me.DataGridView14.Item(2, DataGridView14.RowCount - 1).Value = ComboBox25.Text
        Me.DataGridView14.Item(3, DataGridView14.RowCount - 1).Value = ComboBox17.Text
        Me.DataGridView14.Item(4, DataGridView14.RowCount - 1).Value = TextBox133.Text
        Me.DataGridView14.Item(5, DataGridView14.RowCount - 1).Value = TextBox132.Text
        Me.DataGridView14.Item(6, DataGridView14.RowCount - 1).Value = TextBox131.Text
        Me.DataGridView14.Item(7, DataGridView14.RowCount - 1).Value = TextBox130.Text
        Me.DataGridView14.Item(8, DataGridView14.RowCount - 1).Value = TextBox128.Text
        Me.DataGridView14.Item(9, DataGridView14.RowCount - 1).Value = TextBox126.Text
        Me.DataGridView14.Item(10, DataGridView14.RowCount - 1).Value = TextBox124.Text
        Me.DataGridView14.Item(11, DataGridView14.RowCount - 1).Value = TextBox135.Text
        Me.DataGridView14.Item(12, DataGridView14.RowCount - 1).Value = TextBox136.Text
        Me.DataGridView14.Item(13, DataGridView14.RowCount - 1).Value = TextBox137.Text
        Me.DataGridView14.Item(14, DataGridView14.RowCount - 1).Value = TextBox138.Text
        Me.DataGridView14.Item(15, DataGridView14.RowCount - 1).Value = TextBox139.Text
        Me.DataGridView14.Item(16, DataGridView14.RowCount - 1).Value = TextBox140.Text
        Me.DataGridView14.Item(17, DataGridView14.RowCount - 1).Value = TextBox141.Text
        Me.DataGridView14.Item(18, DataGridView14.RowCount - 1).Value = TextBox142.Text
        Me.DataGridView14.Item(19, DataGridView14.RowCount - 1).Value = TextBox143.Text
        Me.DataGridView14.Item(20, DataGridView14.RowCount - 1).Value = TextBox144.Text
        Me.DataGridView14.Item(21, DataGridView14.RowCount - 1).Value = TextBox145.Text

        Me.DataGridView14.Item(22, DataGridView14.RowCount - 1).Value = TextBox152.Text
        Me.DataGridView14.Item(23, DataGridView14.RowCount - 1).Value = TextBox151.Text
        Me.DataGridView14.Item(24, DataGridView14.RowCount - 1).Value = TextBox150.Text
        Me.DataGridView14.Item(25, DataGridView14.RowCount - 1).Value = TextBox149.Text
        Me.DataGridView14.Item(26, DataGridView14.RowCount - 1).Value = TextBox148.Text

        Me.DataGridView14.Item(27, DataGridView14.RowCount - 1).Value = ComboBox65.Text
        Me.DataGridView14.Item(28, DataGridView14.RowCount - 1).Value = TextBox146.Text

        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage22

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Takes the first five characters of the picker's displayed text as the year and separator. It
    ''' adds the padded month and day, then T, then the eight characters starting at offset 11 as
    ''' the time. The displayed format must therefore put the year first and an eight-character time
    ''' at offset 11, or Substring throws.
    ''' </summary>
    Private Sub DateTimePicker15_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker15.ValueChanged
        Dim data As String = DateTimePicker15.Text
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker15.Value.Month < 10 Then mese = "0"
        If (DateTimePicker15.Value.Day < 10) Then giorno = "0"
        TextBox143.Text = data.Substring(0, 5) & mese & DateTimePicker15.Value.Month & "-" & giorno & DateTimePicker15.Value.Day & "T" & data.Substring(11, 8)
    End Sub
    ''' <summary>
    ''' Same construction as DateTimePicker15, written to TextBox146. TextBox146 becomes column 28
    ''' of the Vettore row.
    ''' </summary>
    Private Sub DateTimePicker16_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker16.ValueChanged
        Dim data As String = DateTimePicker16.Text
        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker16.Value.Month < 10 Then mese = "0"
        If (DateTimePicker16.Value.Day < 10) Then giorno = "0"
        TextBox146.Text = data.Substring(0, 5) & mese & DateTimePicker16.Value.Month & "-" & giorno & DateTimePicker16.Value.Day & "T" & data.Substring(11, 8)
    End Sub

End Class
