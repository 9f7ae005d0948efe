' Builds the general-data and goods/services sections of an invoice in grids held on the form.
' Each add handler copies the current input controls into a new row of one grid, tags the row with
' the invoice key in TextBox41, switches tabs to show that grid, and then clears the inputs.
' Right-clicking a data row asks for confirmation and removes the row. Detail lines in
' DataGridView2 drive the line-number combo boxes: the rows for the current key are counted, and
' nine combos are refilled with the numbers 1 to n. Several sub-section handlers refuse to add a
' row until one of those numbers is selected. RicavaDescrizioneCausale looks up a description
' through the shared OleDb connection objConnectionFTPA.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

#Region "SCHEDA DATI GENERALI"
    ''' <summary>
    ''' Keeps a single general-data row per invoice key. When a row for the key already exists, a No
    ''' answer leaves everything unchanged. A Yes answer first copies columns 5 and 6 of the old row
    ''' into TextBox75 and TextBox339, then deletes the old row. As a result, the new row carries
    ''' those two values over from the old row instead of taking them from the screen.
    ''' </summary>
    Private Sub InsericiDatiGenerali()

        ' The check returns True only when no row has this key, so False here means a row for the
        ' key already exists.
        If InsericiDatiGeneraliVerificaFattibilità() = False Then
            If MsgBox("I Dati generali della fauuta " & TextBox41.Text & " sono già stati inseriti." & vbCrLf & _
            "Sovrascrivere i dati presenti con quelli visualizzati?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            ' If several rows matched, the last match determines the values copied back.
            For x = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Item(1, x).Value = TextBox41.Text Then
                    TextBox75.Text = DataGridView1.Item(5, x).Value
                    TextBox339.Text = DataGridView1.Item(6, x).Value
                End If
            Next

            ' Walks backwards so that each RemoveAt shifts only rows already checked. A forward
            ' loop would skip the row after each removal and would run past the end, because the
            ' upper bound is fixed when the loop starts.
            For x = DataGridView1.RowCount - 1 To 0 Step -1
                If DataGridView1.Item(1, x).Value = TextBox41.Text Then
                    DataGridView1.Rows.RemoveAt(x)
                End If
            Next
        End If

        ' Appends one row. Every write below targets RowCount - 1, which is the row just added.
        DataGridView1.Rows.Add(1)
        ' Column 0 gets the new row's zero-based position, for example 2 when two rows already
        ' exist. The value is set once and is not updated when earlier rows are later removed.
        DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = DataGridView1.RowCount - 1
        DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = TextBox41.Text
        DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = ComboBox11.Text
        DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = ComboBox12.Text
        DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = TextBox74.Text
        DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = TextBox75.Text
        DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = TextBox339.Text
        ' When CheckBox2 is unchecked, columns 7 to 10 are stored as empty strings, so text left
        ' in hidden inputs never reaches the grid.
        If CheckBox2.Checked = True Then
            DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = ComboBox13.Text
            DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = TextBox76.Text
            DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = TextBox77.Text
            DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = ComboBox14.Text
        Else
            DataGridView1.Item(7, DataGridView1.RowCount - 1).Value = ""
            DataGridView1.Item(8, DataGridView1.RowCount - 1).Value = ""
            DataGridView1.Item(9, DataGridView1.RowCount - 1).Value = ""
            DataGridView1.Item(10, DataGridView1.RowCount - 1).Value = ""
        End If
        ' CheckBox9 gates column 11 here and column 15 further down.
        If CheckBox9.Checked = True Then
            DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = TextBox79.Text
        Else
            DataGridView1.Item(11, DataGridView1.RowCount - 1).Value = ""
        End If
        DataGridView1.Item(12, DataGridView1.RowCount - 1).Value = TextBox87.Text
        DataGridView1.Item(13, DataGridView1.RowCount - 1).Value = TextBox90.Text
        DataGridView1.Item(14, DataGridView1.RowCount - 1).Value = TextBox91.Text
        If CheckBox9.Checked = True Then
            DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = TextBox92.Text
        Else
            DataGridView1.Item(15, DataGridView1.RowCount - 1).Value = ""
        End If
        ' Brings the general-data grid into view so the user can see the stored row.
        TabControl9.SelectedTab = TabPage43
        TabControl10.SelectedTab = TabPage49
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Counts the rows whose column 1 equals the current invoice key and returns True only when the
    ''' count is zero. The function declares no return type, so the Boolean is returned as Object,
    ''' and the caller compares it with False.
    ''' </summary>
    Public Function InsericiDatiGeneraliVerificaFattibilità()
        Dim Doppio As Integer
        Doppio = 0
        For X = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Item(1, X).Value = TextBox41.Text Then
                Doppio = Doppio + 1
            End If
        Next
        If Doppio = 0 Then
            Return True
        End If
        Return False
    End Function
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' RowIndex &gt;= 0 excludes the column header, and only the right mouse button triggers
    ''' deletion. The prompt shows the invoice key from column 1.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & _
            "Eliminare i Dati generali della fattura ID=" & DataGridView1.Item(1, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView1.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the description for the chosen code. The lookup returns an empty string when the code
    ''' is not in the table.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged

        TextBox78.Text = RicavaDescrizioneCausale(ComboBox14.Text)

    End Sub
    ''' <summary>
    ''' Runs two parameterized queries: a COUNT first, then the DESCRIZIONE select only when the
    ''' count is above zero. An unknown code therefore yields "" without reading from an empty
    ''' result. The connection is opened only if it is closed and is closed again at the end, so a
    ''' normal return always leaves it closed.
    ''' </summary>
    Public Function RicavaDescrizioneCausale(ByVal codice As String)
        Dim CMD_Risultato As OleDbCommand
        Dim Risultato As OleDbDataReader
        Dim Descrizione As String
        Dim VerificaEsistenza As Integer
        Dim CMD_VerificaEsistenza As OleDbCommand
        Dim Query As Object

        Descrizione = ""

        If objConnectionFTPA.State = ConnectionState.Closed Then
            objConnectionFTPA.Open()
        End If

        ' OleDb binds the ? placeholders by position. The "@CODICE" name given below is not used
        ' for matching.
        Query = "SELECT count(*) FROM Modello770S WHERE CODICE=?"
        CMD_VerificaEsistenza = New OleDbCommand(Query, objConnectionFTPA)
        CMD_VerificaEsistenza.Parameters.AddWithValue("@CODICE", codice)
        ' A COUNT query returns exactly one row. Read moves onto that row, and Item(0) holds the
        ' count.
        Risultato = CMD_VerificaEsistenza.ExecuteReader
        Risultato.Read()
        VerificaEsistenza = Risultato.Item(0)
        Risultato.Close()
        If VerificaEsistenza > 0 Then
            Query = "SELECT DESCRIZIONE FROM Modello770S WHERE CODICE=?"
            CMD_Risultato = New OleDbCommand(Query, objConnectionFTPA)
            CMD_Risultato.Parameters.AddWithValue("@CODICE", codice)
            Risultato = CMD_Risultato.ExecuteReader
            Risultato.Read()
            ' ToString turns a DBNull description into an empty string.
            Descrizione = Risultato.Item(0).ToString
            Risultato.Close()
        End If

        If objConnectionFTPA.State = ConnectionState.Open Then
            objConnectionFTPA.Close()
        End If
        Return Descrizione

    End Function
#End Region

#Region "DATI GENERALI - SCONTO MAGGIORAZIONE"
    ''' <summary>
    ''' The row is added before the reset, so the values are captured before the inputs are cleared.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        AggiungiScontoMaggiornazioneDatiGenerali()
        ResetScontoMaggiornazioneDatiGenerali()
    End Sub
    ''' <summary>
    ''' Unlike the general data, there is no duplicate check here. Any number of discount/surcharge
    ''' rows can share one invoice key.
    ''' </summary>
    Private Sub AggiungiScontoMaggiornazioneDatiGenerali()
        DataGridView6.Rows.Add(1)
        DataGridView6.Item(0, DataGridView6.RowCount - 1).Value = DataGridView6.RowCount - 1
        DataGridView6.Item(1, DataGridView6.RowCount - 1).Value = TextBox41.Text
        DataGridView6.Item(2, DataGridView6.RowCount - 1).Value = ComboBox18.Text
        DataGridView6.Item(3, DataGridView6.RowCount - 1).Value = TextBox89.Text
        DataGridView6.Item(4, DataGridView6.RowCount - 1).Value = TextBox88.Text
        TabControl9.SelectedTab = TabPage43
        TabControl10.SelectedTab = TabPage14
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Restores the numeric inputs to "0.00" and clears the type.
    ''' </summary>
    Private Sub ResetScontoMaggiornazioneDatiGenerali()
        ComboBox18.Text = ""
        TextBox89.Text = "0.00"
        TextBox88.Text = "0.00"
    End Sub
    Private Sub DataGridView6_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView6.CellContentClick

    End Sub
    ''' <summary>
    ''' The prompt identifies the row by the position number stored in column 0, not by the invoice
    ''' key.
    ''' </summary>
    Private Sub DataGridView6_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView6.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & _
            "Eliminare lo Sconto/Maggiorazione dei Dati Generali ID_Riga " & DataGridView6.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView6.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub
#End Region

#Region "DATI GENERALI - CASSA PREVIDENZIALE"
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        AggiungiCassaPrevidenzialeDatiGenerali()
        ResetCassaPrevidenzialeDatiGenerali()

    End Sub
    ''' <summary>
    ''' Columns 2 and 7 are filled from the fields VARCombobox16 and VARCombobox15, not from the
    ''' combo boxes' Text. All other columns come directly from text boxes.
    ''' </summary>
    Private Sub AggiungiCassaPrevidenzialeDatiGenerali()
        DataGridView5.Rows.Add(1)
        DataGridView5.Item(0, DataGridView5.RowCount - 1).Value = DataGridView5.RowCount - 1
        DataGridView5.Item(1, DataGridView5.RowCount - 1).Value = TextBox41.Text
        DataGridView5.Item(2, DataGridView5.RowCount - 1).Value = VARCombobox16
        DataGridView5.Item(3, DataGridView5.RowCount - 1).Value = TextBox83.Text
        DataGridView5.Item(4, DataGridView5.RowCount - 1).Value = TextBox82.Text
        DataGridView5.Item(5, DataGridView5.RowCount - 1).Value = TextBox81.Text
        DataGridView5.Item(6, DataGridView5.RowCount - 1).Value = TextBox84.Text
        DataGridView5.Item(7, DataGridView5.RowCount - 1).Value = VARCombobox15

        DataGridView5.Item(8, DataGridView5.RowCount - 1).Value = TextBox85.Text
        DataGridView5.Item(9, DataGridView5.RowCount - 1).Value = TextBox86.Text
        TabControl9.SelectedTab = TabPage43
        TabControl10.SelectedTab = TabPage13
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub
    Private Sub ResetCassaPrevidenzialeDatiGenerali()
        ComboBox16.Text = ""
        TextBox83.Text = "0.00"
        TextBox82.Text = "0.00"
        TextBox81.Text = "0.00"
        TextBox84.Text = "0.00"

        ' Assigning SelectedIndex throws when the index is outside the list, for example on an
        ' empty list. The Catch then clears the text instead. Otherwise the item at that index
        ' becomes selected, which is the first item when the caret is at position 0.
        Try
            ComboBox15.SelectedIndex = ComboBox15.SelectionStart
        Catch ex As Exception
            ComboBox15.Text = ""
        End Try

        ComboBox62.Text = ""
        TextBox85.Text = ""
        TextBox86.Text = ""
    End Sub
    Private Sub DataGridView5_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView5.CellContentClick

    End Sub
    Private Sub DataGridView5_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView5.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & _
            "Eliminare la Cassa Previdenziale ID_Riga " & DataGridView5.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView5.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub
#End Region

#Region "DATI GENERALI - DATI ORDINE ACQUISTO"
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' ComboBox56 holds the detail line numbers, and typing into it is suppressed by its
        ' KeyPress handler. Purchase-order data can therefore be added only after the current
        ' invoice has at least one detail line selected there.
        If ComboBox56.Text <> "" Then
            AggiungiDatiOrdineAcquisto()
            ResetDatiOrdineAcquisto()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub ResetDatiOrdineAcquisto()
        Try
            ComboBox56.SelectedIndex = ComboBox56.SelectionStart
        Catch ex As Exception
            ComboBox56.Text = ""
        End Try

        ' These inputs are reset to placeholders showing the expected formats rather than to empty
        ' strings.
        TextBox94.Text = "AAAA-NN"
        TextBox95.Text = "AAAA-MM-GG"
        TextBox96.Text = ""
        TextBox97.Text = ""
        TextBox98.Text = ""
    End Sub
    ''' <summary>
    ''' Column 2 links the purchase-order row to a detail line by the number chosen in ComboBox56.
    ''' </summary>
    Private Sub AggiungiDatiOrdineAcquisto()
        DataGridView7.Rows.Add(1)
        DataGridView7.Item(0, DataGridView7.RowCount - 1).Value = DataGridView7.RowCount - 1
        DataGridView7.Item(1, DataGridView7.RowCount - 1).Value = TextBox41.Text
        DataGridView7.Item(2, DataGridView7.RowCount - 1).Value = ComboBox56.Text
        DataGridView7.Item(3, DataGridView7.RowCount - 1).Value = TextBox94.Text
        DataGridView7.Item(4, DataGridView7.RowCount - 1).Value = TextBox95.Text
        DataGridView7.Item(5, DataGridView7.RowCount - 1).Value = TextBox96.Text
        DataGridView7.Item(6, DataGridView7.RowCount - 1).Value = TextBox97.Text
        DataGridView7.Item(7, DataGridView7.RowCount - 1).Value = TextBox98.Text
        TabControl9.SelectedTab = TabPage44
        TabControl3.SelectedTab = TabPage15
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub
#End Region

#Region "DATI BENI/SERVIZI - DETTAGLIO LINEA"

    ''' <summary>
    ''' The order matters. The reset blanks TextBox160, and AssegnaNumeroDettaglioLinea then refills
    ''' it with the next line number and rebuilds the combos so they include the line just added.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        AggiungiDatiBeniServiziDettaglioLinea()
        ResetAggiungiDatiBeniServiziDettaglioLinea()
        AssegnaNumeroDettaglioLinea()
    End Sub
    Private Sub ResetAggiungiDatiBeniServiziDettaglioLinea()
        TextBox160.Text = ""
        ComboBox19.Text = ""
        TextBox156.Text = ""
        TextBox157.Text = "0.00"
        TextBox158.Text = ""
        TextBox159.Text = "AAAA-MM-GG"
        TextBox161.Text = "AAAA-MM-GG"
        TextBox162.Text = "0.00"
        TextBox165.Text = "0.00"
        TextBox166.Text = "0.00"
        ComboBox22.Text = ""
        ComboBox63.Text = ""
        TextBox168.Text = ""
        TextBox179.Text = "0.00"
        TextBox178.Text = ""
        TextBox177.Text = "0.00"
        TextBox180.Text = "0.00"
        TextBox181.Text = "0.00"
        TextBox182.Text = "0.00"
        ComboBox29.Text = ""
        TextBox183.Text = ""

    End Sub
    ''' <summary>
    ''' Copies all detail-line inputs into DataGridView2. Columns 1 and 3 (invoice key and line
    ''' number) are what AssegnaNumeroDettaglioLinea and the sub-section grids rely on.
    ''' </summary>
    Private Sub AggiungiDatiBeniServiziDettaglioLinea()
        DataGridView2.Rows.Add(1)
        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount - 1
        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = TextBox41.Text 'PROGRESSIVO DI FATTURAZIONE
        ' Arithmetic binds tighter than &, so this evaluates as number & "-" & (RowCount - 1). For
        ' example, line "3" added when the grid then has 6 rows gives "3-5".
        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = TextBox160.Text & "-" & DataGridView2.RowCount - 1 'IDRIGA
        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = TextBox160.Text 'NUMERO LINEA
        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = ComboBox19.Text 'TIPO CESSIONE/PRESTAZIONE
        DataGridView2.Item(5, DataGridView2.RowCount - 1).Value = TextBox156.Text
        DataGridView2.Item(6, DataGridView2.RowCount - 1).Value = TextBox157.Text
        DataGridView2.Item(7, DataGridView2.RowCount - 1).Value = TextBox158.Text
        DataGridView2.Item(8, DataGridView2.RowCount - 1).Value = TextBox159.Text
        DataGridView2.Item(9, DataGridView2.RowCount - 1).Value = TextBox161.Text
        DataGridView2.Item(10, DataGridView2.RowCount - 1).Value = TextBox162.Text
        DataGridView2.Item(11, DataGridView2.RowCount - 1).Value = TextBox165.Text
        DataGridView2.Item(12, DataGridView2.RowCount - 1).Value = TextBox166.Text
        DataGridView2.Item(13, DataGridView2.RowCount - 1).Value = ComboBox22.Text
        DataGridView2.Item(14, DataGridView2.RowCount - 1).Value = TextBox168.Text
        DataGridView2.Item(15, DataGridView2.RowCount - 1).Value = TextBox167.Text
        DataGridView2.Item(16, DataGridView2.RowCount - 1).Value = TextBox179.Text
        DataGridView2.Item(17, DataGridView2.RowCount - 1).Value = TextBox178.Text
        DataGridView2.Item(18, DataGridView2.RowCount - 1).Value = TextBox177.Text
        DataGridView2.Item(19, DataGridView2.RowCount - 1).Value = TextBox180.Text
        DataGridView2.Item(20, DataGridView2.RowCount - 1).Value = TextBox181.Text
        DataGridView2.Item(21, DataGridView2.RowCount - 1).Value = TextBox182.Text
        DataGridView2.Item(22, DataGridView2.RowCount - 1).Value = ComboBox29.Text
        DataGridView2.Item(23, DataGridView2.RowCount - 1).Value = TextBox183.Text
        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage24
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Rebuilds the line-number lists for the current invoice key. Suppose three rows match the key
    ''' and two belong to other invoices. The nine combos then get 1, 2 and 3, and TextBox160
    ''' becomes 4. Clearing first keeps repeated calls from duplicating entries.
    ''' </summary>
    Private Sub AssegnaNumeroDettaglioLinea()
        Dim ContaSottoLinee As Integer
        ContaSottoLinee = 0
        ResetComboLinee()
        For X = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Item(1, X).Value = TextBox41.Text Then
                ContaSottoLinee = ContaSottoLinee + 1
                ' Numbers are added in order of matching rows, so the lists always run 1 to n with
                ' no gaps. They reflect the count of rows, not the values stored in column 3.
                RiempiComboLinee(ContaSottoLinee)
            End If
        Next
        ImpostaComboLinee()
        ' The Integer result is converted to text on assignment.
        TextBox160.Text = ContaSottoLinee + 1

    End Sub
    ''' <summary>
    ''' All nine assignments share one Try. When one throws, for example because its list is empty,
    ''' the remaining combos are left unselected and the exception is discarded.
    ''' </summary>
    Private Sub ImpostaComboLinee()
        Try
            ComboBox56.SelectedIndex = ComboBox56.SelectionStart
            ComboBox57.SelectedIndex = ComboBox57.SelectionStart
            ComboBox58.SelectedIndex = ComboBox58.SelectionStart
            ComboBox59.SelectedIndex = ComboBox59.SelectionStart
            ComboBox60.SelectedIndex = ComboBox60.SelectionStart
            ComboBox26.SelectedIndex = ComboBox26.SelectionStart
            ComboBox27.SelectedIndex = ComboBox27.SelectionStart
            ComboBox28.SelectedIndex = ComboBox28.SelectionStart
            ComboBox64.SelectedIndex = ComboBox64.SelectionStart
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Every combo gets the same number, so all sub-sections offer an identical set of line
    ''' numbers.
    ''' </summary>
    Private Sub RiempiComboLinee(ByVal Numero As Integer)
        ComboBox56.Items.Add(Numero)
        ComboBox57.Items.Add(Numero)
        ComboBox58.Items.Add(Numero)
        ComboBox59.Items.Add(Numero)
        ComboBox60.Items.Add(Numero)
        ComboBox26.Items.Add(Numero)
        ComboBox27.Items.Add(Numero)
        ComboBox28.Items.Add(Numero)
        ComboBox64.Items.Add(Numero)
    End Sub
    ''' <summary>
    ''' Clearing the items before the count runs keeps the lists from accumulating old numbers.
    ''' </summary>
    Private Sub ResetComboLinee()
        ComboBox56.Items.Clear()
        ComboBox57.Items.Clear()
        ComboBox58.Items.Clear()
        ComboBox59.Items.Clear()
        ComboBox60.Items.Clear()
        ComboBox26.Items.Clear()
        ComboBox27.Items.Clear()
        ComboBox28.Items.Clear()
        ComboBox64.Items.Clear()
    End Sub
    ''' <summary>
    ''' Changing the invoice key rebuilds the line numbers for that invoice, so each sub-section
    ''' offers only lines belonging to it.
    ''' </summary>
    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox41.TextChanged
        AssegnaNumeroDettaglioLinea()
    End Sub
    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub
    ''' <summary>
    ''' After a detail row is removed, the combos and the next line number are recomputed from the
    ''' remaining count. The numbers already stored in other rows' column 3 are not changed.
    ''' </summary>
    Private Sub DataGridView2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & _
            "Eliminare i Dettagli Linea ID_Riga " & DataGridView2.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView2.Rows.RemoveAt(e.RowIndex)
                AssegnaNumeroDettaglioLinea()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marking every keystroke as handled stops typed characters, so these combos take values only
    ''' from their lists. The same applies to the handlers below.
    ''' </summary>
    Private Sub ComboBox56_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox56.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox57_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox57.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox58_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox58.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox59_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox59.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox60_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox60.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox22.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox22_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox22.SelectedIndexChanged

    End Sub

    Private Sub Panel34_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel34.Paint

    End Sub

    ''' <summary>
    ''' Copies ComboBox1.Text into VARCombobox1, then maps the SC, PR, AB and AC codes to a word
    ''' shown in TextBox110. An empty code clears TextBox110, and any other code leaves it
    ''' unchanged. TextBox177 is enabled only for AC and is disabled for every other value,
    ''' including an empty one.
    ''' </summary>
    Private Sub ComboBox19_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox19.SelectedIndexChanged

        VARCombobox1 = ComboBox1.Text

        If ComboBox19.Text = "SC" Then
            TextBox110.Text = "sconto"
        End If
        If ComboBox19.Text = "PR" Then
            TextBox110.Text = "premio"
        End If
        If ComboBox19.Text = "AB" Then
            TextBox110.Text = "abbuono"
        End If
        If ComboBox19.Text = "AC" Then
            TextBox110.Text = "accessoria"
            TextBox177.Enabled = True
        Else
            TextBox177.Enabled = False
        End If
        If ComboBox19.Text = "" Then
            TextBox110.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' An article code is added only when a detail line is selected in ComboBox26.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        If ComboBox26.Text <> "" Then
            AggiungiCodiceArticolo()
            ResetCodiceArticolo()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same SelectedIndex/Catch reset as the other line combos, then clears the code type
    ''' and value.
    ''' </summary>
    Private Sub ResetCodiceArticolo()
        Try
            ComboBox26.SelectedIndex = ComboBox26.SelectionStart
        Catch ex As Exception
            ComboBox26.Text = ""
        End Try
        ComboBox20.Text = ""
        TextBox155.Text = ""
    End Sub
    ''' <summary>
    ''' Column 2 ties the article code to a detail line number. Several codes may point to the same
    ''' line.
    ''' </summary>
    Private Sub AggiungiCodiceArticolo()
        DataGridView3.Rows.Add(1)
        DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = DataGridView3.RowCount - 1
        DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = TextBox41.Text
        DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = ComboBox26.Text 'LINEA
        DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = ComboBox20.Text 'TIPO CODICE
        DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = TextBox155.Text
        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage25
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub
    Private Sub DataGridView3_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView3.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & _
            "Eliminare il Codice Articolo ID_Riga " & DataGridView3.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView3.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checking a box enables its panel, and unchecking disables it. The same pattern is used for
    ''' CheckBox22 and CheckBox23.
    ''' </summary>
    Private Sub CheckBox25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox25.CheckedChanged
        If CheckBox25.Checked = True Then
            Panel37.Enabled = True
        Else
            Panel37.Enabled = False
        End If
    End Sub
    Private Sub CheckBox22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox22.CheckedChanged
        If CheckBox22.Checked = True Then
            Panel38.Enabled = True
        Else
            Panel38.Enabled = False
        End If

    End Sub
    Private Sub CheckBox23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox23.CheckedChanged
        If CheckBox23.Checked = True Then
            Panel36.Enabled = True
        Else
            Panel36.Enabled = False
        End If


    End Sub
    ''' <summary>
    ''' Tries to select the list item whose value equals the current text. Any exception from the
    ''' assignment is ignored.
    ''' </summary>
    Private Sub ComboBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.TextChanged
        Try
            ComboBox12.SelectedItem = ComboBox12.Text
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds the date text as year-month-day, prefixing "0" when the month or day is below 10. For
    ''' example, month 3 and day 5 become "-03-05".
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

        Dim mese As String = ""
        Dim giorno As String = ""
        If DateTimePicker1.Value.Month < 10 Then
            mese = "0"
        End If
        If DateTimePicker1.Value.Day < 10 Then
            giorno = "0"
        End If

        TextBox74.Text = DateTimePicker1.Value.Year & "-" & mese & DateTimePicker1.Value.Month & "-" & giorno & DateTimePicker1.Value.Day

    End Sub

    ''' <summary>
    ''' Two checks run in order. A line must be chosen in ComboBox27 first, and then a type in
    ''' ComboBox21. Each failure shows its own message and adds nothing.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        If ComboBox27.Text <> "" Then
            If ComboBox21.Text <> "" Then
                AggiungiScontoMaggiornazioneDettaglioLinea()
                ResetScontoMaggiornazioneDettaglioLinea()
            Else
                MsgBox("Indicare la Tipologia!", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If


    End Sub


#End Region



    ''' <summary>
    ''' Stores one discount/surcharge row per call for the chosen detail line. Columns 4 and 5 hold
    ''' the two numeric inputs as entered.
    ''' </summary>
    Private Sub AggiungiScontoMaggiornazioneDettaglioLinea()
        DataGridView16.Rows.Add(1)
        DataGridView16.Item(0, DataGridView16.RowCount - 1).Value = DataGridView16.RowCount - 1
        DataGridView16.Item(1, DataGridView16.RowCount - 1).Value = TextBox41.Text
        DataGridView16.Item(2, DataGridView16.RowCount - 1).Value = ComboBox27.Text
        DataGridView16.Item(3, DataGridView16.RowCount - 1).Value = ComboBox21.Text
        DataGridView16.Item(4, DataGridView16.RowCount - 1).Value = TextBox164.Text
        DataGridView16.Item(5, DataGridView16.RowCount - 1).Value = TextBox163.Text
        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage34
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Clears the line selection and the type, and sets both numeric inputs back to "0.00" for the
    ''' next entry.
    ''' </summary>
    Private Sub ResetScontoMaggiornazioneDettaglioLinea()
        Try
            ComboBox27.SelectedIndex = ComboBox27.SelectionStart
        Catch ex As Exception
            ComboBox27.Text = ""
        End Try
        ComboBox21.Text = ""
        TextBox164.Text = "0.00"
        TextBox163.Text = "0.00"
    End Sub
End Class
