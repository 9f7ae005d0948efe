' Collects invoice details into DataGridViews. Each row is tied to the current document by the
' text of TextBox41, which goes in column 1. Each add handler checks its inputs, copies them into
' a new row, resets the inputs to blank or placeholder text such as "AAAA-MM-GG", and switches
' TabControl9 and a sub tab so the grid is shown. DDT rows get increasing numbers.
' AssegnaNumeroDDT then refills ComboBox25 with the numbers that belong to the current key, and
' the carrier handler needs one of them before it writes to DataGridView14. Vehicle data and
' main-invoice footer data allow one set per key, which is replaced only after the user confirms.
Imports System.Net.Mail
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form


#Region "Metodi"


#Region "Metodi dell'Header"


    'Module of Convenzioni
    Private Sub AggiungiDatiConvenzione()

        ' Columns are filled by position and must match the grid's column order. Column 0 gets the
        ' zero-based position of the new row at insertion time, column 1 the document key, and the
        ' rest the input fields.
        DataGridView9.Rows.Add(1)
        DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = DataGridView9.RowCount - 1
        DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = TextBox41.Text
        DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = ComboBox60.Text
        DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = TextBox109.Text
        DataGridView9.Item(4, DataGridView9.RowCount - 1).Value = TextBox108.Text
        DataGridView9.Item(5, DataGridView9.RowCount - 1).Value = TextBox107.Text
        DataGridView9.Item(6, DataGridView9.RowCount - 1).Value = TextBox106.Text
        DataGridView9.Item(7, DataGridView9.RowCount - 1).Value = TextBox105.Text

        ' Shows the page holding the grid so the new row is visible: TabControl9 picks the outer
        ' page and TabControl3 the inner one.
        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage17

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Returns the inputs to their starting state. The "AAAA-NN" and "AAAA-MM-GG" texts are
    ''' placeholders, not values.
    ''' </summary>
    Private Sub ResetDatiConvenzione()
        Try
            ' SelectionStart is the caret position in the combo's edit text, used here as an
            ' index. A caret at 0 selects the first item. An index outside the item range, as with
            ' an empty list, makes the SelectedIndex setter throw, and the catch clears the text
            ' instead.
            ComboBox60.SelectedIndex = ComboBox60.SelectionStart
        Catch ex As Exception
            ComboBox60.Text = ""
        End Try

        TextBox109.Text = "AAAA-NN"
        TextBox108.Text = "AAAA-MM-GG"
        TextBox107.Text = ""
        TextBox106.Text = ""
        TextBox105.Text = ""
    End Sub

    'Module of Documenti Collegati di Ricezione
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' A type must be chosen in ComboBox57. The add runs before the reset because the reset
        ' wipes the fields the add reads.
        If Not ComboBox57.Text = "" Then

            AggiungiDatiRicezione()
            ResetDatiRicezione()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If


    End Sub

    ''' <summary>
    ''' Same column layout as the convention grid, with ComboBox57 and TextBox115 to TextBox111 as
    ''' sources, shown on TabPage18.
    ''' </summary>
    Private Sub AggiungiDatiRicezione()


        DataGridView10.Rows.Add(1)
        DataGridView10.Item(0, DataGridView10.RowCount - 1).Value = DataGridView10.RowCount - 1
        DataGridView10.Item(1, DataGridView10.RowCount - 1).Value = TextBox41.Text
        DataGridView10.Item(2, DataGridView10.RowCount - 1).Value = ComboBox57.Text
        DataGridView10.Item(3, DataGridView10.RowCount - 1).Value = TextBox115.Text
        DataGridView10.Item(4, DataGridView10.RowCount - 1).Value = TextBox114.Text
        DataGridView10.Item(5, DataGridView10.RowCount - 1).Value = TextBox113.Text
        DataGridView10.Item(6, DataGridView10.RowCount - 1).Value = TextBox112.Text
        DataGridView10.Item(7, DataGridView10.RowCount - 1).Value = TextBox111.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage18

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    Private Sub ResetDatiRicezione()
        Try
            ' Same index-or-clear fallback as the other combo resets.
            ComboBox57.SelectedIndex = ComboBox57.SelectionStart
        Catch ex As Exception
            ComboBox57.Text = ""
        End Try

        TextBox115.Text = "AAAA-NN"
        TextBox114.Text = "AAAA-MM-GG"
        TextBox113.Text = ""
        TextBox112.Text = ""
        TextBox111.Text = ""
    End Sub

    'Module of Documenti Relativi a Fatture Collegate
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click


        ' A type must be chosen in ComboBox59 before the row is written to DataGridView11.
        If Not ComboBox59.Text = "" Then

            AggiungiDatiFattureCollegate()
            ResetDatiFattureCollegate()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If


    End Sub

    Private Sub AggiungiDatiFattureCollegate()
        ' Same layout again, shown on TabPage19.
        DataGridView11.Rows.Add(1)
        DataGridView11.Item(0, DataGridView11.RowCount - 1).Value = DataGridView11.RowCount - 1
        DataGridView11.Item(1, DataGridView11.RowCount - 1).Value = TextBox41.Text
        DataGridView11.Item(2, DataGridView11.RowCount - 1).Value = ComboBox59.Text
        DataGridView11.Item(3, DataGridView11.RowCount - 1).Value = TextBox121.Text
        DataGridView11.Item(4, DataGridView11.RowCount - 1).Value = TextBox120.Text
        DataGridView11.Item(5, DataGridView11.RowCount - 1).Value = TextBox119.Text
        DataGridView11.Item(6, DataGridView11.RowCount - 1).Value = TextBox118.Text
        DataGridView11.Item(7, DataGridView11.RowCount - 1).Value = TextBox117.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage19

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)


    End Sub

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
    End Sub

    'Module of SALs
    Private Sub TextBox123_Leave(sender As Object, e As EventArgs) Handles TextBox123.Leave

        ' Normalises the phase number when focus leaves. Non-numeric text is cleared, and numeric
        ' text is passed through Int, which rounds down: "7.9" becomes "7" and "-2.5" becomes
        ' "-3".
        If IsNumeric(TextBox123.Text) = False Then
            TextBox123.Text = ""
        Else
            TextBox123.Text = Int(TextBox123.Text).ToString
        End If

    End Sub

    Private Sub TextBox123_TextChanged(sender As Object, e As EventArgs) Handles TextBox123.TextChanged

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        ' Clicking the button moves focus away from TextBox123, so its Leave handler has usually
        ' already reduced the text to a whole number or an empty string.
        If Not TextBox123.Text = "" Then

            AggiungiDatiSAL()
            ' Only the phase box is cleared; the document key stays so further phases can be
            ' added.
            TextBox123.Text = ""
        Else
            MsgBox("Nessuna Fase Indicata!" & vbCrLf & "(Inserire un numero progressivo" _
                     & " che identifica la fase di avanzamento.", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub AggiungiDatiSAL()
        ' Three columns: position, document key and phase number.
        DataGridView12.Rows.Add(1)
        DataGridView12.Item(0, DataGridView12.RowCount - 1).Value = DataGridView12.RowCount - 1
        DataGridView12.Item(1, DataGridView12.RowCount - 1).Value = TextBox41.Text
        DataGridView12.Item(2, DataGridView12.RowCount - 1).Value = TextBox123.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage20

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub DataGridView12_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView12.CellMouseDown

        ' e.RowIndex is -1 for the header row, so header clicks never reach RemoveAt.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then

            ' Right-clicking does not move the current row, so this deletes the row under the
            ' pointer.
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare Dati SAL ID_Riga " & DataGridView12.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView12.Rows.RemoveAt(e.RowIndex)
            End If

        End If
    End Sub

    'Module of Dati Veicoli
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click

        ' Both the date (still a placeholder if unset) and TextBox185 must be filled.
        If Not TextBox187.Text = "AAAA-MM-GG" And Not TextBox185.Text = "" Then

            ' One vehicle row per key. If the key is already present, the user may choose to
            ' replace the existing row rather than add a second one.
            If FattibilitaInserimentoDatiVeicoli() = True Then
                AggiungiDatiVeicoli()
                ResetDatiVeicoli()
            Else
                If MsgBox("I Dati Veicoli della fattura " & TextBox41.Text & " risultano già inseriti." & vbCrLf & "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Walks backwards so that removing a row does not shift the rows still to be
                    ' visited. A forward loop would skip the row after each removal and run past
                    ' the end.
                    For a = DataGridView19.RowCount - 1 To 0 Step -1
                        If DataGridView19.Item(1, a).Value = TextBox41.Text Then
                            DataGridView19.Rows.RemoveAt(a)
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
    ''' Scans column 1 and returns False at the first row matching the key, True when none match or
    ''' the grid is empty. With no As clause the return type is Object, and callers compare it with
    ''' True.
    ''' </summary>
    Function FattibilitaInserimentoDatiVeicoli()

        For I = 0 To DataGridView19.RowCount - 1

            If DataGridView19.Item(1, I).Value = TextBox41.Text Then
                'Fattura gia presente nella DataGridView19
                Return False
            End If

        Next I

        Return True

    End Function

    Private Sub AggiungiDatiVeicoli()
        ' Columns: position, key, date from TextBox187 and the value from TextBox185.
        DataGridView19.Rows.Add(1)
        DataGridView19.Item(0, DataGridView19.RowCount - 1).Value = DataGridView19.RowCount - 1
        DataGridView19.Item(1, DataGridView19.RowCount - 1).Value = TextBox41.Text
        DataGridView19.Item(2, DataGridView19.RowCount - 1).Value = TextBox187.Text
        DataGridView19.Item(3, DataGridView19.RowCount - 1).Value = TextBox185.Text

        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage8

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub ResetDatiVeicoli()
        ' Restores the date placeholder that Button19_Click checks for.
        TextBox187.Text = "AAAA-MM-GG"
        TextBox185.Text = ""
    End Sub

    Private Sub DataGridView19_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView19.CellMouseDown

        ' Deletes the row under the pointer after confirmation. A deleted row can be re-entered
        ' later through Button19, since the duplicate check no longer finds it.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then

            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare Dati Veicoli ID_Riga " & DataGridView19.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView19.Rows.RemoveAt(e.RowIndex)
            End If

        End If


    End Sub

#End Region

#Region "Metodi del Body"

    Private Sub DataGridView13_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView13.CellMouseDown


        ' The header guard and confirmation follow the same pattern as the other right-click
        ' deletions.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then

            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare il DDT ID_Riga " & DataGridView13.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView13.Rows.RemoveAt(e.RowIndex)
                ' Refills ComboBox25 so the deleted DDT number can no longer be picked for carrier
                ' data. The remaining rows keep their numbers.
                AssegnaNumeroDDT()
            End If


        End If

    End Sub

    'Module of Causale Fattura
    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged
        ' Enabling or disabling Panel55 applies to every control inside it, so its fields accept
        ' input only while the box is checked.
        If CheckBox26.Checked Then

            Panel55.Enabled = True

        Else

            Panel55.Enabled = False

        End If

    End Sub

    'Module of Documenti di Trasporto
    Private Sub ComboBox64_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox64.KeyPress
        ' Marking every key press as handled blocks typing, so the value changes only by choosing
        ' from the list or by clearing it with Button54.
        e.Handled = True
    End Sub

    Private Sub ComboBox64_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox64.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Builds year-month-day text, adding a leading "0" to a one-digit month or day. For month 3
    ''' and day 7 it gives the year followed by "-03-07". The year is written as it is.
    ''' </summary>
    Private Sub DateTimePicker12_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker12.ValueChanged

        Dim appoggioMese As String = ""
        Dim appoggioGiorno As String = ""

        If DateTimePicker12.Value.Month < 10 Then
            appoggioMese = "0"
        End If

        If DateTimePicker12.Value.Day < 10 Then
            appoggioGiorno = "0"
        End If

        TextBox127.Text = DateTimePicker12.Value.Year & "-" & appoggioMese & DateTimePicker12.Value.Month & "-" & appoggioGiorno & DateTimePicker12.Value.Day


    End Sub

    ''' <summary>
    ''' Same format, written to TextBox144, which ResetDatiVettore later returns to its placeholder.
    ''' </summary>
    Private Sub DateTimePicker14_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker14.ValueChanged

        Dim appoggioMese As String = ""
        Dim appoggioGiorno As String = ""

        If DateTimePicker14.Value.Month < 10 Then
            appoggioMese = "0"
        End If

        If DateTimePicker14.Value.Day < 10 Then
            appoggioGiorno = "0"
        End If

        TextBox144.Text = DateTimePicker14.Value.Year & "-" & appoggioMese & DateTimePicker14.Value.Month & "-" & appoggioGiorno & DateTimePicker14.Value.Day
    End Sub

    ''' <summary>
    ''' Same format, written to TextBox154, the date that Button20_Click checks against its
    ''' placeholder.
    ''' </summary>
    Private Sub DateTimePicker13_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker13.ValueChanged

        Dim appoggioMese As String = ""
        Dim appoggioGiorno As String = ""

        If DateTimePicker13.Value.Month < 10 Then
            appoggioMese = "0"
        End If

        If DateTimePicker13.Value.Day < 10 Then
            appoggioGiorno = "0"
        End If

        TextBox154.Text = DateTimePicker13.Value.Year & "-" & appoggioMese & DateTimePicker13.Value.Month & "-" & appoggioGiorno & DateTimePicker13.Value.Day
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' The DDT row is added when either the number text or a non-placeholder date is present.
        If Not TextBox129.Text = "" Or Not TextBox127.Text = "AAAA-MM-GG" Then

            AggiungiDDT()
            ResetDDT()


            ' Runs after the add so the new row's number is in ComboBox25.
            AssegnaNumeroDDT()
        Else
            MsgBox("Dati insufficienti!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox25 from scratch with the column 2 numbers of rows whose column 1 equals the
    ''' current key. Rows of other keys are left out, so the combo offers only this document's DDTs.
    ''' </summary>
    Private Sub AssegnaNumeroDDT()
        Dim appoggio As Integer = 0

        ComboBox25.Items.Clear()

        For I = 0 To DataGridView13.RowCount - 1

            If DataGridView13.Item(1, I).Value = TextBox41.Text Then

                ' The cell value is converted implicitly to Integer before it is added.
                appoggio = DataGridView13.Item(2, I).Value

                ComboBox25.Items.Add(appoggio)

            End If

        Next

        Try

            ' Selects the first number when any exist. With no DDTs for the key the index is out
            ' of range, the catch empties the text, and Button18_Click then refuses to add carrier
            ' data.
            ComboBox25.SelectedIndex = ComboBox25.SelectionStart
        Catch ex As Exception
            ComboBox25.Text = ""
        End Try

    End Sub

    Private Sub AggiungiDDT()
        DataGridView13.Rows.Add(1)
        DataGridView13.Item(0, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount - 1
        DataGridView13.Item(1, DataGridView13.RowCount - 1).Value = TextBox41.Text
        ' The DDT number is one more than the highest number in column 2: the first row gets ID 0
        ' and number 1. It looks at rows of every invoice, so numbers for one invoice need not start
        ' at 1.
        DataGridView13.Item(2, DataGridView13.RowCount - 1).Value = ProssimoNumeroDDT()
        DataGridView13.Item(3, DataGridView13.RowCount - 1).Value = TextBox129.Text
        DataGridView13.Item(4, DataGridView13.RowCount - 1).Value = TextBox127.Text
        DataGridView13.Item(5, DataGridView13.RowCount - 1).Value = ComboBox64.Text

        ' DDT rows are shown on the body area pages, TabControl4 instead of TabControl3.
        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage21

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Returns one more than the largest numeric value in column 2. For values 1, 4 and a
    ''' non-numeric cell it returns 5; for an empty grid it returns 1. AndAlso keeps CInt from
    ''' running on a non-numeric value.
    ''' </summary>
    Private Function ProssimoNumeroDDT() As Integer
        Dim massimo As Integer = 0
        For I = 0 To DataGridView13.RowCount - 1
            If IsNumeric(DataGridView13.Item(2, I).Value) AndAlso CInt(DataGridView13.Item(2, I).Value) > massimo Then
                massimo = CInt(DataGridView13.Item(2, I).Value)
            End If
        Next
        Return massimo + 1
    End Function

    Private Sub ResetDDT()
        ' Clears the inputs read by AggiungiDDT and puts the date placeholder back.
        TextBox129.Text = ""
        TextBox127.Text = "AAAA-MM-GG"
        Try
            ComboBox64.SelectedIndex = ComboBox64.SelectionStart
        Catch ex As Exception
            ComboBox64.Text = ""
        End Try
    End Sub

    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        ' Since typing is blocked, this button is how ComboBox64 is emptied.
        ComboBox64.Text = ""
    End Sub

    Private Sub TextBox127_Enter(sender As Object, e As EventArgs) Handles TextBox127.Enter
        ' Entering clears the placeholder and leaving an empty box restores it. The box therefore
        ' holds either user text or exactly "AAAA-MM-GG", which Button8_Click compares against.
        If TextBox127.Text = "AAAA-MM-GG" Then TextBox127.Text = ""
    End Sub

    Private Sub TextBox127_Leave(sender As Object, e As EventArgs) Handles TextBox127.Leave
        If TextBox127.Text = "" Then TextBox127.Text = "AAAA-MM-GG"

    End Sub

    Private Sub TextBox127_TextChanged(sender As Object, e As EventArgs) Handles TextBox127.TextChanged

    End Sub

    Private Sub DataGridView12_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView12.CellContentClick

    End Sub

    Private Sub DataGridView13_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView13.CellContentClick

    End Sub

    'Module of Mezzi di Trasporto
    Private Sub ComboBox25_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox25.SelectedIndexChanged

    End Sub

    Private Sub TextBox145_TextChanged(sender As Object, e As EventArgs) Handles TextBox145.TextChanged

    End Sub

    Private Sub CheckBox49_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox49.CheckedChanged
        ' Panel109's controls accept input only while CheckBox49 is checked.
        If CheckBox49.Checked Then

            Panel109.Enabled = True

        Else

            Panel109.Enabled = False

        End If

    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click


        ' ComboBox25 lists only DDT numbers of the current key, so an empty text means none exist
        ' or none is chosen.
        If Not ComboBox25.Text = "" Then

            AggiungiDatiVettore()
            ResetDatiVettore()

        Else

            MsgBox("Nessun DDT Selezionato!", MsgBoxStyle.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Clears every carrier input. The two date-time boxes go back to the "AAAA-MM-GGTHH:MM:SS"
    ''' placeholder and TextBox144 to the date placeholder.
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

    Private Sub AggiungiDatiVettore()

        ' Writes 29 columns: position, key, the chosen DDT number linking this row to a row of
        ' DataGridView13, then the carrier fields in order.
        DataGridView14.Rows.Add(1)
        DataGridView14.Item(0, DataGridView14.RowCount - 1).Value = DataGridView14.RowCount - 1
        DataGridView14.Item(1, DataGridView14.RowCount - 1).Value = TextBox41.Text
        DataGridView14.Item(2, DataGridView14.RowCount - 1).Value = ComboBox25.Text
        DataGridView14.Item(3, DataGridView14.RowCount - 1).Value = ComboBox17.Text
        DataGridView14.Item(4, DataGridView14.RowCount - 1).Value = TextBox133.Text
        DataGridView14.Item(5, DataGridView14.RowCount - 1).Value = TextBox132.Text
        DataGridView14.Item(6, DataGridView14.RowCount - 1).Value = TextBox131.Text
        DataGridView14.Item(7, DataGridView14.RowCount - 1).Value = TextBox130.Text
        DataGridView14.Item(8, DataGridView14.RowCount - 1).Value = TextBox128.Text
        DataGridView14.Item(9, DataGridView14.RowCount - 1).Value = TextBox126.Text
        DataGridView14.Item(10, DataGridView14.RowCount - 1).Value = TextBox124.Text
        DataGridView14.Item(11, DataGridView14.RowCount - 1).Value = TextBox135.Text
        DataGridView14.Item(12, DataGridView14.RowCount - 1).Value = TextBox136.Text
        DataGridView14.Item(13, DataGridView14.RowCount - 1).Value = TextBox137.Text
        DataGridView14.Item(14, DataGridView14.RowCount - 1).Value = TextBox138.Text
        DataGridView14.Item(15, DataGridView14.RowCount - 1).Value = TextBox139.Text
        DataGridView14.Item(16, DataGridView14.RowCount - 1).Value = TextBox140.Text
        DataGridView14.Item(17, DataGridView14.RowCount - 1).Value = TextBox141.Text
        DataGridView14.Item(18, DataGridView14.RowCount - 1).Value = TextBox142.Text
        DataGridView14.Item(19, DataGridView14.RowCount - 1).Value = TextBox143.Text
        DataGridView14.Item(20, DataGridView14.RowCount - 1).Value = TextBox144.Text
        DataGridView14.Item(21, DataGridView14.RowCount - 1).Value = TextBox145.Text
        DataGridView14.Item(22, DataGridView14.RowCount - 1).Value = TextBox152.Text
        DataGridView14.Item(23, DataGridView14.RowCount - 1).Value = TextBox151.Text
        DataGridView14.Item(24, DataGridView14.RowCount - 1).Value = TextBox150.Text
        DataGridView14.Item(25, DataGridView14.RowCount - 1).Value = TextBox149.Text
        DataGridView14.Item(26, DataGridView14.RowCount - 1).Value = TextBox148.Text
        DataGridView14.Item(27, DataGridView14.RowCount - 1).Value = ComboBox65.Text
        DataGridView14.Item(28, DataGridView14.RowCount - 1).Value = TextBox146.Text

        ' Carrier rows appear on TabPage22 of the body area.
        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage22

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub


    Private Sub DateTimePicker15_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker15.ValueChanged

        ' Year and time are taken from the picker's display text, while month and day come from
        ' Value and are zero-padded.
        Dim Appoggio As String = DateTimePicker15.Text
        Dim appoggioMese As String = ""
        Dim appoggioGiorno As String = ""

        If DateTimePicker15.Value.Month < 10 Then
            appoggioMese = "0"
        End If

        If DateTimePicker15.Value.Day < 10 Then
            appoggioGiorno = "0"
        End If

        ' Copies the first five characters and the eight characters from index 11 of the display
        ' text. The text must be at least 19 characters long with the year and time in those
        ' positions, or Substring throws. Month 3, day 7 gives the five copied characters, then
        ' "03-07T", then the time.
        TextBox143.Text = Appoggio.Substring(0, 5) & appoggioMese & DateTimePicker15.Value.Month & "-" & appoggioGiorno & DateTimePicker15.Value.Day & "T" & Appoggio.Substring(11, 8)

    End Sub

    Private Sub DateTimePicker16_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker16.ValueChanged

        Dim Appoggio As String = DateTimePicker16.Text
        Dim appoggioMese As String = ""
        Dim appoggioGiorno As String = ""

        If DateTimePicker16.Value.Month < 10 Then
            appoggioMese = "0"
        End If

        If DateTimePicker16.Value.Day < 10 Then
            appoggioGiorno = "0"
        End If

        ' Same construction, written to TextBox146.
        TextBox146.Text = Appoggio.Substring(0, 5) & appoggioMese & DateTimePicker16.Value.Month & "-" & appoggioGiorno & DateTimePicker16.Value.Day & "T" & Appoggio.Substring(11, 8)

    End Sub

#End Region

#Region "Metodi del Footer"

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click

        ' Both the footer date, filled from DateTimePicker13, and TextBox153 must be set.
        If Not TextBox154.Text = "AAAA-MM-GG" And Not TextBox153.Text = "" Then

            ' When the check reports that data already exists for the key, the user may replace
            ' it. Otherwise the data is inserted directly.
            If FattibilitaInserisciDatiFatturaPrincipale() = True Then
                InserisciDatiFatturaPrincipale()
                ResetDatiFatturaPrincipale()
            Else
                If MsgBox("I Dati della Fattura Principale della fattura " & TextBox41.Text & " risultano già inseriti." & vbCrLf & "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Removes every DataGridView15 row of the current key, walking backwards so
                    ' that removals do not shift the rows still to be visited.
                    For a = DataGridView15.RowCount - 1 To 0 Step -1
                        If DataGridView15.Item(1, a).Value = TextBox41.Text Then
                            DataGridView15.Rows.RemoveAt(a)
                        End If
                    Next

                    InserisciDatiFatturaPrincipale()
                    ResetDatiFatturaPrincipale()
                End If
            End If
        Else
            MsgBox("Dati insufficienti per l'inserimento.", MsgBoxStyle.Exclamation)
        End If

    End Sub

#End Region

#End Region

End Class
