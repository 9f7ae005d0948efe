' Collects entries typed into input controls and stores them as rows in three grids, one row per
' press of an add action, then clears the inputs. Each add routine follows the same order: copy
' the current control texts into a new last row, switch the tab controls to the page that shows
' that grid, confirm with a message box, and let the caller reset the inputs. A right-click on a
' grid row asks for confirmation and removes that row. Combo box handlers turn four-character
' codes into description text or into the VARCombobox fields that other code reads. Date picker
' handlers write year-month-day strings into text boxes, and some of those text boxes are read by
' the add routines.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one more than the largest number in column 0, so a new row never reuses an ID still
    ''' present in the grid.
    ''' </summary>
    Private Function ProssimoIdRiga(griglia As DataGridView) As Integer
        Dim massimo As Integer = -1
        For Each riga As DataGridViewRow In griglia.Rows
            ' Cells whose value is Nothing are skipped. The row just added by Rows.Add has an
            ' empty first cell, so callers can add the row first and ask for the ID afterwards
            ' without that row affecting the result.
            If Not riga.IsNewRow AndAlso riga.Cells(0).Value IsNot Nothing Then
                ' Val reads only a leading number, and text that does not start with digits counts
                ' as 0. For example, IDs "0", "1" and "3" give a maximum of 3, so the result is 4.
                massimo = Math.Max(massimo, CInt(Val(riga.Cells(0).Value.ToString())))
            End If
        Next
        ' An empty grid leaves the maximum at -1, so the first ID is 0.
        Return massimo + 1
    End Function

    ''' <summary>
    ''' Builds one grid row from the current form inputs. Column 1 takes TextBox41 here and in the
    ''' other add routines, so every stored entry carries that same value. All cells are stored as
    ''' the raw control text, with no numeric check.
    ''' </summary>
    Private Sub AggiungiScontoMaggiornazioneDettaglioLinea()

        DataGridView16.Rows.Add(1)
        ' Column 0 gets one more than the highest ID already in the grid, and is later shown as
        ' ID_Riga. Rows are not renumbered after a delete, but IDs do not repeat: with rows 0, 1, 2,
        ' deleting row 1 and adding again gives 3.
        DataGridView16.Item(0, DataGridView16.RowCount - 1).Value = ProssimoIdRiga(DataGridView16)
        DataGridView16.Item(1, DataGridView16.RowCount - 1).Value = TextBox41.Text
        DataGridView16.Item(2, DataGridView16.RowCount - 1).Value = ComboBox27.Text
        DataGridView16.Item(3, DataGridView16.RowCount - 1).Value = ComboBox21.Text
        ' TextBox164 and TextBox163 are stored as typed. ResetScontoMaggiornazioneDettaglioLinea
        ' puts "0.00" back into them after each add.
        DataGridView16.Item(4, DataGridView16.RowCount - 1).Value = TextBox164.Text
        DataGridView16.Item(5, DataGridView16.RowCount - 1).Value = TextBox163.Text


        ' The outer tab is selected before the inner one, so the user lands on the page that shows
        ' the grid that just received the row.
        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage34

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' Restores the inputs read by AggiungiScontoMaggiornazioneDettaglioLinea to their starting
    ''' state, except TextBox41, which this routine leaves untouched.
    ''' </summary>
    Private Sub ResetScontoMaggiornazioneDettaglioLinea()
        Try
            ' SelectionStart is the caret position in the combo's edit text, and it is used here
            ' as a list index. If that position is not a valid index, the assignment throws and
            ' the catch clears the text instead.
            ComboBox27.SelectedIndex = ComboBox27.SelectionStart
        Catch ex As Exception
            ComboBox27.Text = ""
        End Try
        ComboBox21.Text = ""

        TextBox164.Text = "0.00"
        TextBox163.Text = "0.00"

    End Sub

    Private Sub DataGridView16_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView16.CellMouseDown
        ' RowIndex is -1 for the column header, so a right-click there never deletes anything.
        ' Left clicks fall through with no effect.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare lo Sconto/Maggiorazione del dettaglio di linea ID_Riga " & DataGridView16.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' This removes the row under the pointer (e.RowIndex), the one named in the prompt.
                DataGridView16.Rows.RemoveAt(e.RowIndex)

            End If
        End If

    End Sub

    Private Sub DataGridView16_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView16.CellContentClick

    End Sub

    Private Sub ComboBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox21.KeyPress
        ' Marking every key press as handled stops typed characters from reaching the combo, so
        ' its text can only change by picking a list item.
        e.Handled = True
    End Sub

    Private Sub ComboBox21_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox21.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' A BackgroundWorker runs this on a thread-pool thread, not the UI thread.
    ''' VisualizzazioneCiaro always finishes before VisualizzazioneXML starts.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        VisualizzazioneCiaro()
        VisualizzazioneXML()
    End Sub
    ''' <summary>
    ''' Each test compares the whole text, so at most one branch matches. A code outside TD01 to
    ''' TD06 leaves TextBox122 with its previous description.
    ''' </summary>
    Private Sub ComboBox11_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox11.SelectedIndexChanged

        If ComboBox11.Text = "TD01" Then
            TextBox122.Text = "Fattura"
        End If

        If ComboBox11.Text = "TD02" Then
            TextBox122.Text = "Acc./Ant. fattura"
        End If

        If ComboBox11.Text = "TD03" Then
            TextBox122.Text = "Acc./Ant. parcella"
        End If

        If ComboBox11.Text = "TD04" Then
            TextBox122.Text = "Nota Credito"
        End If

        If ComboBox11.Text = "TD05" Then
            TextBox122.Text = "Nota Debito"
        End If

        If ComboBox11.Text = "TD06" Then
            TextBox122.Text = "Parcella"
        End If

        ' Substring throws when the text is shorter than four characters. This handler has no Try
        ' around it, unlike ComboBox61.
        VARCombobox11 = ComboBox11.Text.Substring(0, 4)
    End Sub

    Private Sub ComboBox13_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox13.SelectedIndexChanged
        ' Only RT01 and RT02 are mapped. Any other text leaves TextBox104 unchanged.
        If ComboBox13.Text = "RT01" Then
            TextBox104.Text = "Rit. persone fisiche"
        End If

        If ComboBox13.Text = "RT02" Then
            TextBox104.Text = "Rit. persone giuridiche"
        End If

    End Sub

    ''' <summary>
    ''' Builds a year-month-day string by hand. A "0" is prepended when the month or day is below
    ''' 10, so month 3 with day 5 gives "-03-05" and month 11 with day 20 gives "-11-20". The year
    ''' is written as it is.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker2.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker2.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox21.Text = DateTimePicker2.Value.Year & "-" & VarMonth & DateTimePicker2.Value.Month & "-" & VarDay & DateTimePicker2.Value.Day
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TabPage9_Click(sender As Object, e As EventArgs) Handles TabPage9.Click

    End Sub

    ''' <summary>
    ''' This uses the same padding as DateTimePicker2, but the result goes to TextBox159.
    ''' </summary>
    Private Sub DateTimePicker3_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker3.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker3.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker3.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox159.Text = DateTimePicker3.Value.Year & "-" & VarMonth & DateTimePicker3.Value.Month & "-" & VarDay & DateTimePicker3.Value.Day
    End Sub

    ''' <summary>
    ''' This uses the same pattern, with the result written to TextBox161.
    ''' </summary>
    Private Sub DateTimePicker4_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker4.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker4.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker4.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox161.Text = DateTimePicker4.Value.Year & "-" & VarMonth & DateTimePicker4.Value.Month & "-" & VarDay & DateTimePicker4.Value.Day
    End Sub

    ''' <summary>
    ''' TextBox171 is the text that AggiungiAltriDatiGestionali copies into column 6 and that
    ''' ResetAltriDatiGestionali clears.
    ''' </summary>
    Private Sub DateTimePicker5_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker5.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker5.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker5.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox171.Text = DateTimePicker5.Value.Year & "-" & VarMonth & DateTimePicker5.Value.Month & "-" & VarDay & DateTimePicker5.Value.Day
    End Sub

    Private Sub ComboBox61_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox61.KeyPress
        ' Typed characters are swallowed here for the same reason as in ComboBox21, so a selection
        ' always comes from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox61_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox61.SelectedIndexChanged

        ' The first four characters become the code in TextBox22. Shorter text makes Substring
        ' throw, and the catch empties TextBox22.
        Try
            TextBox22.Text = ComboBox61.Text.Substring(0, 4)
        Catch ex As Exception
            TextBox22.Text = ""
        End Try

        ' TextBox116 receives the description only on an exact match with RF01 to RF19. Any other
        ' text leaves the previous description in place.
        If ComboBox61.Text = "RF01" Then
            TextBox116.Text = "Ordinario"
        End If

        If ComboBox61.Text = "RF02" Then
            TextBox116.Text = "Contribuenti minimi"
        End If

        If ComboBox61.Text = "RF03" Then
            TextBox116.Text = "Nuove iniziative produttive"
        End If

        If ComboBox61.Text = "RF04" Then
            TextBox116.Text = "Agricoltura e attività connesse e pesca"
        End If

        If ComboBox61.Text = "RF05" Then
            TextBox116.Text = "Vendita sali e tabacchi"
        End If

        If ComboBox61.Text = "RF06" Then
            TextBox116.Text = "Commercio fiammiferi "
        End If

        If ComboBox61.Text = "RF07" Then
            TextBox116.Text = "Editoria"
        End If


        If ComboBox61.Text = "RF08" Then
            TextBox116.Text = "Gestione servizi telefonia pubblica"
        End If

        If ComboBox61.Text = "RF09" Then
            TextBox116.Text = "Rivendita documenti di trasporto pubblico e di sosta"
        End If

        If ComboBox61.Text = "RF10" Then
            TextBox116.Text = "Intrattenimenti, giochi e altre attività di cui alla tariffa allegata al DPR 640/72"
        End If

        If ComboBox61.Text = "RF11" Then
            TextBox116.Text = "Agenzie viaggi e turismo"
        End If

        If ComboBox61.Text = "RF12" Then
            TextBox116.Text = "Agriturismo"
        End If

        If ComboBox61.Text = "RF13" Then
            TextBox116.Text = "Vendite a domicilio"
        End If

        If ComboBox61.Text = "RF14" Then
            TextBox116.Text = "Rivendita beni usati, oggetti d’arte, d’antiquariato o da collezione"
        End If

        If ComboBox61.Text = "RF15" Then
            TextBox116.Text = "Agenzie di vendite all’asta di oggetti d’arte, antiquariato o da collezione"
        End If

        If ComboBox61.Text = "RF16" Then
            TextBox116.Text = "IVA per cassa P.A."
        End If


        If ComboBox61.Text = "RF17" Then
            TextBox116.Text = "IVA per cassa"
        End If

        If ComboBox61.Text = "RF18" Then
            TextBox116.Text = "Altro"
        End If

        If ComboBox61.Text = "RF19" Then
            TextBox116.Text = "Regime forfettario"
        End If

    End Sub


    Private Sub ComboBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox16.KeyPress
        ' Typed keys are suppressed, so ComboBox16's text always comes from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox16_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox16.SelectedIndexChanged
        ' Only the first four characters are kept in VARCombobox16. Text shorter than that throws
        ' here.
        VARCombobox16 = ComboBox16.Text.Substring(0, 4)
    End Sub

    Private Sub ComboBox15_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox15.SelectedIndexChanged
        ' Unlike the other VARCombobox fields, this one stores the full text with nothing cut off.
        VARCombobox15 = ComboBox15.Text
    End Sub

    ''' <summary>
    ''' ComboBox28 must have text before anything is stored. Otherwise the user only gets a warning
    ''' and no row is added.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        If ComboBox28.Text <> "" Then
            ' The add must run before the reset, because the reset clears the very controls the
            ' add reads, and the reverse order would store blank values.
            AggiungiAltriDatiGestionali()
            ResetAltriDatiGestionali()

        Else

            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Clears the inputs for the other-management-data entry. TextBox169 goes back to "0.00", and
    ''' TextBox171 is emptied until DateTimePicker5 fills it again.
    ''' </summary>
    Private Sub ResetAltriDatiGestionali()
        Try
            ComboBox28.SelectedIndex = ComboBox28.SelectionStart
        Catch ex As Exception
            ComboBox28.Text = ""
        End Try
        ComboBox23.Text = ""
        TextBox170.Text = ""
        TextBox169.Text = "0.00"
        TextBox171.Text = ""

    End Sub

    ''' <summary>
    ''' Works like AggiungiScontoMaggiornazioneDettaglioLinea but writes seven columns, with column
    ''' 6 taking the date text from TextBox171.
    ''' </summary>
    Private Sub AggiungiAltriDatiGestionali()


        DataGridView18.Rows.Add(1)
        ' This follows the same ID rule as the line-discount grid.
        DataGridView18.Item(0, DataGridView18.RowCount - 1).Value = ProssimoIdRiga(DataGridView18)
        DataGridView18.Item(1, DataGridView18.RowCount - 1).Value = TextBox41.Text
        DataGridView18.Item(2, DataGridView18.RowCount - 1).Value = ComboBox28.Text
        DataGridView18.Item(3, DataGridView18.RowCount - 1).Value = ComboBox23.Text
        DataGridView18.Item(4, DataGridView18.RowCount - 1).Value = TextBox170.Text
        DataGridView18.Item(5, DataGridView18.RowCount - 1).Value = TextBox169.Text
        DataGridView18.Item(6, DataGridView18.RowCount - 1).Value = TextBox171.Text


        ' TabPage35 is chosen here instead of TabPage34, so the user is shown the grid for this
        ' kind of entry.
        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage35

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub DataGridView18_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView18.CellMouseDown
        ' This applies the same header guard and confirmation as DataGridView16. The row removed
        ' is the one whose ID appears in the prompt.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare Altri Dati Gentionali ID_Riga " & DataGridView18.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView18.Rows.RemoveAt(e.RowIndex)

            End If
        End If
    End Sub
    Private Sub ComboBox23_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox23.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' DateTimePicker6 to DateTimePicker11 repeat the zero-padded format, each writing to its own
    ''' text box.
    ''' </summary>
    Private Sub DateTimePicker6_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker6.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker6.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker6.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox95.Text = DateTimePicker6.Value.Year & "-" & VarMonth & DateTimePicker6.Value.Month & "-" & VarDay & DateTimePicker6.Value.Day
    End Sub

    ''' <summary>
    ''' TextBox102 is the date text that AggiungiDatiContratto stores in column 4.
    ''' </summary>
    Private Sub DateTimePicker7_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker7.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker7.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker7.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox102.Text = DateTimePicker7.Value.Year & "-" & VarMonth & DateTimePicker7.Value.Month & "-" & VarDay & DateTimePicker7.Value.Day
    End Sub

    Private Sub DateTimePicker8_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker8.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker8.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker8.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox108.Text = DateTimePicker8.Value.Year & "-" & VarMonth & DateTimePicker8.Value.Month & "-" & VarDay & DateTimePicker8.Value.Day
    End Sub

    Private Sub DateTimePicker9_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker9.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker9.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker9.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox114.Text = DateTimePicker9.Value.Year & "-" & VarMonth & DateTimePicker9.Value.Month & "-" & VarDay & DateTimePicker9.Value.Day
    End Sub

    Private Sub DateTimePicker10_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker10.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker10.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker10.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox120.Text = DateTimePicker10.Value.Year & "-" & VarMonth & DateTimePicker10.Value.Month & "-" & VarDay & DateTimePicker10.Value.Day
    End Sub

    Private Sub DateTimePicker11_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker11.ValueChanged
        Dim VarMonth As String = ""
        Dim VarDay As String = ""
        If DateTimePicker11.Value.Month < 10 Then
            VarMonth = "0"
        End If

        If DateTimePicker11.Value.Day < 10 Then
            VarDay = "0"
        End If

        TextBox187.Text = DateTimePicker11.Value.Year & "-" & VarMonth & DateTimePicker11.Value.Month & "-" & VarDay & DateTimePicker11.Value.Day
    End Sub

    Private Sub DataGridView7_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView7.CellContentClick

    End Sub

    Private Sub DataGridView7_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView7.CellMouseDown
        ' DataGridView7 to DataGridView11 share this right-click delete pattern. Only the wording
        ' of the prompt differs between them.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare Dati Ordine Acquisto ID_Riga " & DataGridView7.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView7.Rows.RemoveAt(e.RowIndex)

            End If
        End If
    End Sub

    Private Sub DataGridView8_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView8.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare Dati Contratto ID_Riga " & DataGridView8.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView8.Rows.RemoveAt(e.RowIndex)

            End If
        End If
    End Sub

    Private Sub DataGridView9_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView9.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare Dati Convenzione ID_Riga " & DataGridView9.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView9.Rows.RemoveAt(e.RowIndex)

            End If
        End If
    End Sub

    Private Sub DataGridView10_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView10.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare Dati Ricezione ID_Riga " & DataGridView10.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView10.Rows.RemoveAt(e.RowIndex)

            End If
        End If
    End Sub

    Private Sub DataGridView11_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView11.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbNewLine &
                      "Eliminare Dati Fatture Collegate ID_Riga " & DataGridView11.Item(0, e.RowIndex).Value & "?",
                       MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView11.Rows.RemoveAt(e.RowIndex)

            End If
        End If
    End Sub

    ''' <summary>
    ''' ComboBox58 must be non-empty. The add runs before the reset for the same reason as with
    ''' Button11.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If ComboBox58.Text <> "" Then
            AggiungiDatiContratto()
            ResetDatiContratto()

        Else

            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub AggiungiDatiContratto()

        DataGridView8.Rows.Add(1)
        ' Unlike the two grids filled above, the ID here is the new row's position (RowCount - 1
        ' right after the add), not one past the highest stored ID. After three rows exist, the
        ' next row gets 3.
        DataGridView8.Item(0, DataGridView8.RowCount - 1).Value = DataGridView8.RowCount - 1
        DataGridView8.Item(1, DataGridView8.RowCount - 1).Value = TextBox41.Text
        DataGridView8.Item(2, DataGridView8.RowCount - 1).Value = ComboBox58.Text
        DataGridView8.Item(3, DataGridView8.RowCount - 1).Value = TextBox103.Text
        DataGridView8.Item(4, DataGridView8.RowCount - 1).Value = TextBox102.Text
        DataGridView8.Item(5, DataGridView8.RowCount - 1).Value = TextBox101.Text
        DataGridView8.Item(6, DataGridView8.RowCount - 1).Value = TextBox100.Text
        DataGridView8.Item(7, DataGridView8.RowCount - 1).Value = TextBox99.Text

        ' Switches to TabPage44 and then TabPage16, where this grid is shown. This is a different
        ' pair of tabs from the other add routines.
        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage16

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub ResetDatiContratto()
        Try
            ComboBox58.SelectedIndex = ComboBox58.SelectionStart
        Catch ex As Exception
            ComboBox58.Text = ""
        End Try

        ' The reset writes format hints into the text boxes instead of empty strings. If they are
        ' not overwritten, AggiungiDatiContratto copies "AAAA-NN" and "AAAA-MM-GG" into the grid
        ' unchanged.
        TextBox103.Text = "AAAA-NN"
        TextBox102.Text = "AAAA-MM-GG"
        TextBox101.Text = ""
        TextBox100.Text = ""
        TextBox99.Text = ""
    End Sub



End Class
