' Collects the sub-data of an electronic invoice into grids, each row keyed by the invoice number
' in TextBox41, and handles the form's other small controls. Each add button checks its required
' box, then an Aggiungi method appends one row (column 0 the row index, column 1 the invoice, then
' the field values), switches to that grid's tab and confirms; a Reset method then puts the boxes
' back to their hint texts. The DDT grid feeds ComboBox25 through AssegnaNumeroDDT, and carrier
' data can only be added once a DDT is chosen there. The print handler pages through a preview's
' lines using the four fields below together with NumPagine and NumeroRighe, which it recomputes
' after each last page. The remaining handlers fill date boxes from pickers, copy a customer's
' Anagrafica row into the form, zip or un-archive a PdA, and keep the previews refreshed in the
' background.
Imports System.Data.OleDb
Imports System.Drawing.Printing

' The handlers of FatturePA's controls that only zFatturePA had, and the methods they call, as
' zFatturePA writes them: the grids of the reference, DDT, transport, vehicle and management
' data, the date and code boxes, the print of the notes and the background preview.
Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1-based number of the page being printed; goes back to 1 once the last page is done.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    ''' <summary>
    ''' STARTC (inclusive) and ENDC (exclusive) bound the note lines drawn on the current page; each
    ''' page starts where the previous one ended.
    ''' </summary>
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    ''' <summary>
    ''' Count of note lines drawn so far in this print. It guards against drawing past NumeroRighe
    ''' and is reset to 0 after the last page.
    ''' </summary>
    Dim RIGHEfatte As Integer = 0

    ''' <summary>
    ''' The four reference buttons share AggiungiDatiRiferimento. Only the grid, the line combo, the
    ''' five boxes (in column order) and the tab shown afterwards differ.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        AggiungiDatiRiferimento(DataGridView8, ComboBox58, {TextBox103, TextBox102, TextBox101, TextBox100, TextBox99}, TabPage16)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        AggiungiDatiRiferimento(DataGridView9, ComboBox60, {TextBox109, TextBox108, TextBox107, TextBox106, TextBox105}, TabPage17)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        AggiungiDatiRiferimento(DataGridView10, ComboBox57, {TextBox115, TextBox114, TextBox113, TextBox112, TextBox111}, TabPage18)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        AggiungiDatiRiferimento(DataGridView11, ComboBox59, {TextBox121, TextBox120, TextBox119, TextBox118, TextBox117}, TabPage19)
    End Sub

    ''' <summary>
    ''' A reference of the invoice for the line picked in linea (contract, convention, receipt,
    ''' linked invoice): ID, invoice, line, then the five boxes (number AAAA-NN, date AAAA-MM-GG,
    ''' item, order code, CUP/CIG) go into the grid shown on its tab; the boxes go back to their
    ''' hints.
    ''' </summary>
    Private Sub AggiungiDatiRiferimento(ByVal griglia As DataGridView, ByVal linea As ComboBox, ByVal caselle As TextBox(), ByVal pagina As TabPage)
        ' With no line chosen, nothing is added and the boxes keep what the user typed.
        If linea.Text = "" Then
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The row's ID is its index after the add. For example, with RowCount 3 after the add, the
        ' row is at index 2 and gets ID 2.
        griglia.Rows.Add(1)
        Dim riga As Integer = griglia.RowCount - 1
        griglia.Item(0, riga).Value = riga
        griglia.Item(1, riga).Value = TextBox41.Text
        griglia.Item(2, riga).Value = linea.Text
        ' The boxes go to columns 3 to 7 in array order, so the array order passed by each button
        ' must match the grid's column order.
        For i As Integer = 0 To 4
            griglia.Item(3 + i, riga).Value = caselle(i).Text
        Next
        ' The outer tab control is switched first, so that the inner tab holding this grid is the
        ' one actually on show.
        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = pagina
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        ' SelectionStart, the caret position in the combo's text, is used as a list index. An
        ' index outside the list makes the SelectedIndex setter throw; the exception is caught
        ' here and the text is cleared instead.
        Try
            linea.SelectedIndex = linea.SelectionStart
        Catch ex As Exception
            linea.Text = ""
        End Try
        ' The first two boxes get their format hints back, and the hints must stay exactly these
        ' strings. The Enter/Leave handlers and the validity checks compare against the same hint
        ' text.
        caselle(0).Text = "AAAA-NN"
        caselle(1).Text = "AAAA-MM-GG"
        For i As Integer = 2 To 4
            caselle(i).Text = ""
        Next
    End Sub

    ''' <summary>
    ''' The phase box has already passed through TextBox123_Leave, so any non-empty text here is a
    ''' whole number.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If (TextBox123.Text <> "") Then
            AggiungiDatiSAL()
            TextBox123.Text = ""
        Else
            MsgBox("Nessuna Fase Indicata!" + vbCrLf + "(Inserire un numero progressivo che identifica la fase di avanzamento.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' One filled field is enough: a DDT is added if either its number or its date (no longer
        ' the hint) is given.
        If (TextBox129.Text <> "") Or (TextBox127.Text <> "AAAA-MM-GG") Then
            AggiungiDDT()
            ResetDDT()
            ' Rebuilds ComboBox25 so that the DDT just added can be picked for carrier data.
            AssegnaNumeroDDT()
        Else
            MsgBox("Dati insufficienti!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click

        If ComboBox28.Text <> "" Then
            AggiungiAltriDatiGestionali()
            ResetAltriDatiGestionali()

        Else

            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)

        End If

    End Sub

    ''' <summary>
    ''' Carrier data always hangs on a DDT of this invoice, so a DDT must be chosen in ComboBox25
    ''' first.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        If (ComboBox25.Text <> "") Then
            AggiungiDatiVettore()
            ResetDatiVettore()
        Else
            MsgBox("Nessun DDT Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        ' Both the vehicle date (not the hint) and TextBox185 are required. Only one vehicle row
        ' per invoice is kept.
        If (TextBox187.Text <> "AAAA-MM-GG") And (TextBox185.Text <> "") Then
            If (FattibilitaInserimentoDatiVeicoli() = True) Then
                AggiungiDatiVeicoli()
                ResetDatiVeicoli()
            Else
                If (MsgBox("I Dati Veicoli della fattura " + TextBox41.Text + " risultano già inseriti." + vbCrLf + "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                    ' The loop runs backwards so that removing a row does not shift rows still to
                    ' be visited.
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

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        ' Same pattern as the vehicle data, on DataGridView15. When
        ' FattibilitaInserisciDatiFatturaPrincipale does not return True, the user may replace
        ' this invoice's rows.
        If TextBox154.Text <> "AAAA-MM-GG" And TextBox153.Text <> "" Then
            If FattibilitaInserisciDatiFatturaPrincipale() = True Then
                InserisciDatiFatturaPrincipale()
                ResetDatiFatturaPrincipale()
            Else
                If MsgBox("I Dati della Fattura Principale della fattura " & TextBox41.Text & " risultano già inseriti." & Chr(13) & Chr(10) & "Sovrascrivere i dati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For i = DataGridView15.RowCount - 1 To 0 Step -1
                        If DataGridView15.Item(1, i).Value = TextBox41.Text Then
                            DataGridView15.Rows.RemoveAt(i)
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

    ''' <summary>
    ''' SAL row: ID, invoice, and the phase number from TextBox123.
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

    ''' <summary>
    ''' Refills ComboBox25 with the DDT number (column 2) of every DDT row belonging to the current
    ''' invoice. For example, rows of this invoice with numbers 1 and 3 give the list 1, 3; rows of
    ''' other invoices are skipped.
    ''' </summary>
    Private Sub AssegnaNumeroDDT()
        Dim NumeroDDT As Integer = 0
        Me.ComboBox25.Items.Clear()
        For riga = 0 To DataGridView13.RowCount - 1
            If (DataGridView13.Item(1, riga).Value = TextBox41.Text) Then
                ' Column 2 holds the number written by AggiungiDDT; it is converted to Integer on
                ' assignment.
                NumeroDDT = DataGridView13.Item(2, riga).Value
                Me.ComboBox25.Items.Add(NumeroDDT)
            End If
        Next
        Try
            ComboBox25.SelectedIndex = ComboBox25.SelectionStart
        Catch ex As Exception
            ComboBox25.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' DDT row: ID, invoice, number, then TextBox129, the date from TextBox127, and ComboBox64.
    ''' </summary>
    Private Sub AggiungiDDT()
        Me.DataGridView13.Rows.Add(1)
        Me.DataGridView13.Item(0, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount - 1
        Me.DataGridView13.Item(1, DataGridView13.RowCount - 1).Value = TextBox41.Text
        ' The DDT number is RowCount after the add, which is the row ID plus one, counted over the
        ' whole grid rather than per invoice. For example, the third row in the grid gets ID 2 and
        ' number 3.
        Me.DataGridView13.Item(2, DataGridView13.RowCount - 1).Value = DataGridView13.RowCount
        Me.DataGridView13.Item(3, DataGridView13.RowCount - 1).Value = TextBox129.Text
        Me.DataGridView13.Item(4, DataGridView13.RowCount - 1).Value = TextBox127.Text
        Me.DataGridView13.Item(5, DataGridView13.RowCount - 1).Value = ComboBox64.Text

        TabControl9.SelectedTab = TabPage45
        TabControl4.SelectedTab = TabPage21

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the DDT inputs and puts the date hint back, so that Button8's check fails until new
    ''' data is typed.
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
    ''' Management-data row: ID, invoice, the chosen line, then ComboBox23, TextBox170, TextBox169
    ''' and TextBox171 (the box DateTimePicker5 fills) in columns 2 to 6.
    ''' </summary>
    Private Sub AggiungiAltriDatiGestionali()

        DataGridView18.Rows.Add(1)
        DataGridView18.Item(0, DataGridView18.RowCount - 1).Value = DataGridView18.RowCount - 1
        DataGridView18.Item(1, DataGridView18.RowCount - 1).Value = TextBox41.Text
        DataGridView18.Item(2, DataGridView18.RowCount - 1).Value = ComboBox28.Text
        DataGridView18.Item(3, DataGridView18.RowCount - 1).Value = ComboBox23.Text
        DataGridView18.Item(4, DataGridView18.RowCount - 1).Value = TextBox170.Text
        DataGridView18.Item(5, DataGridView18.RowCount - 1).Value = TextBox169.Text
        DataGridView18.Item(6, DataGridView18.RowCount - 1).Value = TextBox171.Text

        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage35

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' The line combo uses the same SelectionStart fallback as the other resets; TextBox169 goes
    ''' back to its "0.00" default.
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
    ''' Must clear the same boxes that AggiungiDatiVettore reads. The two timestamp boxes and the
    ''' date box get their hints rather than empty text.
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
    ''' Carrier row: column 2 is the DDT number chosen in ComboBox25, and columns 3 to 28 take the
    ''' boxes in a fixed order. A box added to the form needs a column here and a line in
    ''' ResetDatiVettore.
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
    ''' Returns False as soon as any vehicle row belongs to the current invoice, and True for an
    ''' empty grid. With no declared type it returns Object, which callers compare to True.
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
    ''' Vehicle row: ID, invoice, the date from TextBox187, and TextBox185.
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
    ''' Restores the date hint that Button19 checks against.
    ''' </summary>
    Private Sub ResetDatiVeicoli()
        TextBox187.Text = "AAAA-MM-GG"
        TextBox185.Text = ""
        Exit Sub
    End Sub

    ''' <summary>
    ''' The panel's controls can only be used while the box is ticked.
    ''' </summary>
    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged
        If CheckBox26.Checked = True Then
            Panel55.Enabled = True
        Else
            Panel55.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the description box for the document type codes TD01 to TD06; any other code leaves
    ''' the previous description unchanged.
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
    End Sub

    ''' <summary>
    ''' Same mapping for the two withholding type codes; other codes leave TextBox104 as it was.
    ''' </summary>
    Private Sub ComboBox13_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox13.SelectedIndexChanged
        If ComboBox13.Text = "RT01" Then
            TextBox104.Text = "Rit. persone fisiche"
        End If

        If ComboBox13.Text = "RT02" Then
            TextBox104.Text = "Rit. persone giuridiche"
        End If

    End Sub

    ''' <summary>
    ''' Copies the current choice into VARCombobox15.
    ''' </summary>
    Private Sub ComboBox15_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox15.SelectedIndexChanged
        VARCombobox15 = ComboBox15.Text
    End Sub

    ''' <summary>
    ''' Swallowing every key press means the value can only be picked from the list, never typed.
    ''' </summary>
    Private Sub ComboBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox16.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Keeps only the first four characters of the chosen entry; for example, an entry beginning
    ''' "ABCD" stores "ABCD".
    ''' </summary>
    Private Sub ComboBox16_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox16.SelectedIndexChanged
        VARCombobox16 = ComboBox16.Text.Substring(0, 4)
    End Sub

    Private Sub ComboBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox21.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Non-numeric text is cleared. Numeric text is passed through Int, which rounds down, so 3.7
    ''' becomes 3, and the box then holds a whole number only.
    ''' </summary>
    Private Sub TextBox123_Leave(sender As Object, e As EventArgs) Handles TextBox123.Leave
        If (Not IsNumeric(TextBox123.Text)) Then
            TextBox123.Text = ""
        Else
            TextBox123.Text = Int(TextBox123.Text).ToString
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' The hint text is removed on entry so typing starts in an empty box, and it comes back on
    ''' leave if nothing was typed.
    ''' </summary>
    Private Sub TextBox127_Enter(sender As Object, e As EventArgs) Handles TextBox127.Enter
        If (TextBox127.Text = "AAAA-MM-GG") Then TextBox127.Text = ""
    End Sub

    Private Sub TextBox127_Leave(sender As Object, e As EventArgs) Handles TextBox127.Leave
        If (TextBox127.Text = "") Then TextBox127.Text = "AAAA-MM-GG"
    End Sub

    ''' <summary>
    ''' A zero amount in TextBox157 clears and locks TextBox158; any other text unlocks it.
    ''' </summary>
    Private Sub TextBox157_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox157.TextChanged
        If TextBox157.Text = "0.00" Then
            TextBox158.Text = ""
            TextBox158.Enabled = False
        Else
            TextBox158.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0.00" default on entry. On leave, the text is reformatted by NumeroConDecimali
    ''' and the line total is recomputed.
    ''' </summary>
    Private Sub TextBox162_Enter(sender As Object, e As System.EventArgs) Handles TextBox162.Enter
        If TextBox162.Text = "0.00" Then
            TextBox162.Text = ""
        End If
    End Sub

    Private Sub TextBox162_Leave(sender As Object, e As System.EventArgs) Handles TextBox162.Leave
        TextBox162.Text = NumeroConDecimali(TextBox162.Text)
        CalcolaPrezzoTotaleLinea()
    End Sub

    ''' <summary>
    ''' Runs both preview builders on the worker thread. Timer1_Tick starts it only when it is not
    ''' already running.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        VisualizzazioneCiaro()
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' The previews of the selected e-invoice, 43 lines a page: the plain one (column 12) in
    ''' black, the XML (column 13) in bold red. Any failing step is skipped and the page finished.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage, PrintDocument2.PrintPage
        ' Any failing statement is skipped, so the handler always reaches the paging step and sets
        ' HasMorePages.
        On Error Resume Next
        ' Both print documents share this handler. The sender decides the preview column (12 or
        ' 13), the font and the brush.
        Dim chiaro As Boolean = sender Is PrintDocument1
        ' The preview text of the current row of DataGridView23 is split into lines.
        Dim RigheNote() As String = DataGridView23.Item(If(chiaro, 12, 13), DataGridView23.CurrentRow.Index).Value.ToString().Split(vbCrLf)
        Dim fontNote As Font = If(chiaro, New Font("Arial", 10), New Font("Arial", 10, FontStyle.Bold))

        ' The last page draws from the previous end up to the total line count.
        STARTC = ENDC
        If NumPagParziale = NumPagine Then ENDC = NumeroRighe Else ENDC = ENDC + 43
        For r As Integer = STARTC To ENDC - 1
            ' Draws only while the count of lines drawn is below NumeroRighe, so a page range
            ' reaching past the text draws nothing more.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(RigheNote(r).ToString(), fontNote, If(chiaro, Brushes.Black, Brushes.Red), 40, 40 + (r * 25) - ((NumPagParziale - 1) * 43 * 25))
                RIGHEfatte = r + 1
            End If
        Next

        ' After the last page the paging state is reset, and the line and page counts for the next
        ' print are taken from this text.
        If NumPagParziale = NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = RigheNote.GetLength(0)
            ' The 0.01 keeps an exact multiple of 43 from adding an empty page. For example, 86
            ' lines give Int(1 + 2 - 0.01) = 2 pages, while 87 lines give 3.
            NumPagine = Int(1 + (NumeroRighe / 43) - 0.01)
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
    End Sub

    ''' <summary>
    ''' Clears ComboBox64, which otherwise accepts no typed keys.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        ComboBox64.Text = ""
    End Sub

    ''' <summary>
    ''' Same enable rule as CheckBox26, for Panel109.
    ''' </summary>
    Private Sub CheckBox49_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox49.CheckedChanged
        If CheckBox49.Checked = True Then
            Panel109.Enabled = True
        Else
            Panel109.Enabled = False
        End If
    End Sub

    Private Sub ComboBox61_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox61.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox22 takes the first four characters of the choice, or is cleared when Substring throws
    ''' on shorter text.
    ''' </summary>
    Private Sub ComboBox61_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox61.SelectedIndexChanged

        Try
            TextBox22.Text = ComboBox61.Text.Substring(0, 4)
        Catch ex As Exception
            TextBox22.Text = ""
        End Try
    End Sub

    Private Sub ComboBox64_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox64.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The typed character's code goes through Maius, and the result replaces the key before the
    ''' combo sees it.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    ''' <summary>
    ''' Copies the choice into VARCombobox1 and fills TextBox1 from RicavaPaese of the same text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        VARCombobox1 = ComboBox1.Text
        TextBox1.Text = RicavaPaese(ComboBox1.Text)
    End Sub

    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        VARCombobox3 = ComboBox3.Text
    End Sub

    ''' <summary>
    ''' A right click on a row of these grids removes it, once confirmed; the DDT list follows
    ''' the DDT grid.
    ''' </summary>
    Private Sub DataGridRiferimenti_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView8.CellMouseDown, DataGridView9.CellMouseDown, DataGridView10.CellMouseDown, DataGridView11.CellMouseDown, DataGridView12.CellMouseDown, DataGridView13.CellMouseDown, DataGridView19.CellMouseDown
        ' Only right clicks on data rows are handled; header cells report a row index of -1.
        If e.Button <> MouseButtons.Right OrElse e.RowIndex < 0 Then Exit Sub
        Dim griglia As DataGridView = sender
        ' Maps each grid to the label shown in the confirm message, so a grid added to Handles
        ' also needs an entry here.
        Dim dati As New Dictionary(Of Object, String) From {{DataGridView8, "Dati Contratto"}, {DataGridView9, "Dati Convenzione"}, {DataGridView10, "Dati Ricezione"},
            {DataGridView11, "Dati Fatture Collegate"}, {DataGridView12, "Dati SAL"}, {DataGridView13, "il DDT"}, {DataGridView19, "Dati Veicoli"}}
        If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare " & dati(griglia) & " ID_Riga " & griglia.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            griglia.Rows.RemoveAt(e.RowIndex)
            ' Rebuilds the DDT list after a DDT is removed, so carrier data can no longer be
            ' attached to that DDT.
            If griglia Is DataGridView13 Then AssegnaNumeroDDT()
        End If
    End Sub

    ''' <summary>
    ''' Each date picker writes its date into the box beside it as AAAA-MM-GG, or as its own text
    ''' (AAAA-MM-GGTHH:MM:SS) where it shows the time too.
    ''' </summary>
    Private Sub DateTimePickerDate_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged, DateTimePicker3.ValueChanged, DateTimePicker4.ValueChanged, DateTimePicker5.ValueChanged, DateTimePicker6.ValueChanged, DateTimePicker7.ValueChanged, DateTimePicker8.ValueChanged, DateTimePicker9.ValueChanged, DateTimePicker10.ValueChanged, DateTimePicker11.ValueChanged, DateTimePicker12.ValueChanged, DateTimePicker13.ValueChanged, DateTimePicker14.ValueChanged, DateTimePicker15.ValueChanged, DateTimePicker16.ValueChanged
        ' Maps each picker to the box it fills. A picker added to Handles needs an entry here, or
        ' the lookup throws.
        Dim data As DateTimePicker = sender
        Dim caselle As New Dictionary(Of Object, TextBox) From {{DateTimePicker2, TextBox21}, {DateTimePicker3, TextBox159}, {DateTimePicker4, TextBox161}, {DateTimePicker5, TextBox171},
            {DateTimePicker6, TextBox95}, {DateTimePicker7, TextBox102}, {DateTimePicker8, TextBox108}, {DateTimePicker9, TextBox114}, {DateTimePicker10, TextBox120},
            {DateTimePicker11, TextBox187}, {DateTimePicker12, TextBox127}, {DateTimePicker13, TextBox154}, {DateTimePicker14, TextBox144}, {DateTimePicker15, TextBox143}, {DateTimePicker16, TextBox146}}
        ' Custom-format pickers show date and time, and their own text is copied as shown. All
        ' other pickers give yyyy-MM-dd, the same form as the AAAA-MM-GG hints.
        caselle(data).Text = If(data.Format = DateTimePickerFormat.Custom, data.Text, data.Value.ToString("yyyy-MM-dd"))
    End Sub

    ''' <summary>
    ''' The PdA selected (TextBox369) zipped, the first step before it is signed: its folder goes
    ''' into PdA\ID ZIP\ID.zip, where its signed and stamped copies are kept too.
    ''' </summary>
    Private Sub Button91_Click(sender As Object, e As EventArgs) Handles Button91.Click
        ' A PdA must be selected and not already zipped; CheckBox65 shows the zipped state.
        If TextBox369.Text = "" Then
            MsgBox("Nessun PdA selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox65.Checked = True Then
            MsgBox("Il PdA risulta già Zippato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' For example, PdA 12 zips the folder ...\ArchivioFtPA\PdA\12\ into
        ' ...\ArchivioFtPA\PdA\12ZIP\12.zip.
        ZippaCartella(Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "\", Principale.PercorsoDati & "\ArchivioFtPA\PdA\" & TextBox369.Text & "ZIP\", TextBox369.Text & ".zip")
        ' The shared connection is opened only if it is closed, and closed again after the update.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' OleDb parameters bind by position, so the zip name must be added before the PdA ID.
        Dim comando As New OleDbCommand("UPDATE PdA SET Zippato=? WHERE IDPdA=?", objConnection)
        comando.Parameters.AddWithValue("?", TextBox369.Text & ".zip")
        comando.Parameters.AddWithValue("?", TextBox369.Text)
        ' ExecuteScalar runs the UPDATE; its return value is not used.
        comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        aggiornaCheck()
    End Sub

    ''' <summary>
    ''' The PdA's archiving undone (CancArchiviato), as Annulla Archiviazione iPdA does for the
    ''' index: only from the archived state, and not once the PdA is closed.
    ''' </summary>
    Private Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' Undoing is allowed only when CheckBox68 shows the PdA as archived and CheckBox69 is not
        ' ticked.
        If CheckBox68.Checked = False Then
            MsgBox("Il PdA selezionato non è stato Archiviato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox69.Checked = True Then
            MsgBox("Impossibile procedere. il PdA risulta in stato di lavorazione più avanzato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CancArchiviato()
        aggiornaCheck()
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        InsericiDatiGenerali()
    End Sub

    ''' <summary>
    ''' The customer picked from the list (CLIENTE holds the Anagrafica ID of each entry) fills the
    ''' Cessionario Committente: a company name makes it a Persona Giuridica. Picked from the same
    ''' list as the transmitter (ComboBox67), its tax code, else its VAT number, is the transmitter's.
    ''' </summary>
    Private Sub ComboBox68_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox68.SelectedIndexChanged, ComboBox67.SelectedIndexChanged
        ' Both combos share this handler; a cleared selection (index -1) does nothing.
        Dim Scelta As ComboBox = sender
        If Scelta.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As New OleDbCommand("SELECT RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,ResVia,ResN,ResCap,ResCitta,ResProvincia FROM Anagrafica WHERE ID=?", objConnection)
        ' CLIENTE is indexed in step with the combo's items, so an item's position gives its
        ' Anagrafica ID.
        cmd.Parameters.AddWithValue("?", CLIENTE(Scelta.SelectedIndex))
        Dim rd As OleDbDataReader = cmd.ExecuteReader()
        rd.Read()
        If Scelta Is ComboBox67 Then
            ' The transmitter gets the tax code (column 3), or the VAT number (column 4) when the
            ' tax code is empty.
            TextBox3.Text = If(rd(3).ToString <> "", rd(3).ToString, rd(4).ToString)
        Else
            TextBox54.Text = rd(0).ToString : TextBox52.Text = rd(1).ToString : TextBox53.Text = rd(2).ToString
            TextBox55.Text = rd(3).ToString : TextBox56.Text = rd(4).ToString
            TextBox63.Text = rd(5).ToString : TextBox62.Text = rd(6).ToString : TextBox61.Text = rd(7).ToString
            TextBox60.Text = rd(8).ToString : TextBox59.Text = rd(9).ToString
            ' A non-empty company name selects RadioButton5; otherwise RadioButton6 is selected.
            If TextBox54.Text <> "" Then RadioButton5.Checked = True Else RadioButton6.Checked = True
        End If
        rd.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' While CheckBox24 keeps the timer on, the previews are worked out in the background and the
    ''' last ones shown.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' RunWorkerAsync throws while the worker is running, so a tick during a long build only
        ' copies the values already produced.
        If Not BackgroundWorker1.IsBusy Then BackgroundWorker1.RunWorkerAsync()
        TextBox2.Text = VARTextbox2
        TextBox172.Text = VARTextbox172
    End Sub

    ''' <summary>
    ''' A saved document (ID, Numero, Anno) opened from the list is loaded into the form.
    ''' </summary>
    Private Sub DataGridView20_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView20.CellDoubleClick
        ' Double clicks on the header row are ignored. Columns 1 and 2 fill TextBox57 and
        ' TextBox147 and column 0 fills TextBox9, all before CaricaDatiDocumento runs.
        If e.RowIndex < 0 Then Exit Sub
        TextBox57.Text = DataGridView20.Item(1, e.RowIndex).Value
        TextBox147.Text = DataGridView20.Item(2, e.RowIndex).Value
        TextBox9.Text = DataGridView20.Item(0, e.RowIndex).Value
        CaricaDatiDocumento()
    End Sub
End Class
