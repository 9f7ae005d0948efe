' Collects invoice data from input controls and holds it in DataGridView grids, one grid per
' section, with TextBox41 as the key that ties rows of different grids to the same invoice. Each
' Aggiungi method appends a grid row from the current controls, switches the tab controls to show
' that grid and confirms with a message; the matching Reset method then restores the controls to
' their blank or "0.00" defaults. Right-clicking a grid row asks for confirmation and deletes it.
' Detail-line numbers come from DataGridView2 and fill nine line-selector combos, so the article
' code, purchase order and discount sections need a line to exist and be selected first. One
' lookup reads a description from a table through the shared OleDb connection objConnectionFTPA.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    '**************************
    '     DATI GENERALI
    '**************************
#Region "Inserisci Dati Generali"

    ''' <summary>
    ''' Stores the general data for the invoice in TextBox41, keeping at most one DataGridView1 row
    ''' per invoice key; an existing row is replaced only after the user confirms.
    ''' </summary>
    Private Sub InsericiDatiGenerali()
        ' The check returns False when a row for this key already exists, so this branch is the
        ' overwrite path.
        If InsericiDatiGeneraliVerificaFattibilità() = False Then
            If MsgBox("I Dati generali della fauuta " & TextBox41.Text & " sono già stati inseriti." & vbCrLf & "Sovrascrivere i dati presenti con quelli visualizzati?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            Else
                ' Before the old row is dropped, its columns 5 and 6 are copied back into
                ' TextBox75 and TextBox339, so the new row keeps those two stored values rather
                ' than the ones on screen.
                For I = 0 To DataGridView1.RowCount - 1
                    If DataGridView1.Item(1, I).Value = TextBox41.Text Then
                        TextBox75.Text = DataGridView1.Item(5, I).Value
                        TextBox339.Text = DataGridView1.Item(6, I).Value
                    End If
                Next

                ' Rows are removed from the end backwards, because RemoveAt shifts later rows up
                ' and a forward loop would skip the row after each one removed.
                For I = DataGridView1.RowCount - 1 To 0 Step -1
                    If DataGridView1.Item(1, I).Value = TextBox41.Text Then
                        DataGridView1.Rows.RemoveAt(I)
                    End If
                Next
            End If
        End If

        DataGridView1.Rows.Add(1)

        ' Column 0 is given the new row's own index: with 3 rows before the add, RowCount becomes
        ' 4 and the value is 3.
        DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = DataGridView1.RowCount - 1
        DataGridView1.Item(1, DataGridView1.RowCount - 1).Value = TextBox41.Text
        DataGridView1.Item(2, DataGridView1.RowCount - 1).Value = ComboBox11.Text
        DataGridView1.Item(3, DataGridView1.RowCount - 1).Value = ComboBox12.Text
        DataGridView1.Item(4, DataGridView1.RowCount - 1).Value = TextBox74.Text
        DataGridView1.Item(5, DataGridView1.RowCount - 1).Value = TextBox75.Text
        DataGridView1.Item(6, DataGridView1.RowCount - 1).Value = TextBox339.Text
        ' Columns 7 to 10 are filled only when CheckBox2 is ticked; otherwise they get empty
        ' strings, so every row still has a value in all 16 columns.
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
        ' CheckBox9 gates both column 11 and column 15.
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

        ' Switches the tab controls so the user sees the grid that was just updated.
        TabControl9.SelectedTab = TabPage43
        TabControl10.SelectedTab = TabPage49

        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Returns True when no DataGridView1 row has the key in TextBox41, and False when one or more
    ''' do; an empty grid gives True. For example, two matching rows make X = 2, so the result is
    ''' False.
    ''' </summary>
    Function InsericiDatiGeneraliVerificaFattibilità()
        '***** DATA_GRID_VIEW:DataGridView1
        '***** VERIFICA FATTIBILITA
        Dim X As Integer
        X = 0

        For I = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Item(1, I).Value = TextBox41.Text Then
                X = X + 1
            End If
        Next

        If X = 0 Then
            Return True
        End If
        Return False
    End Function


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' A right-click on a data row asks for confirmation and deletes it; header clicks give
    ''' RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        '***** DATA_GRID_VIEW:DataGridView1
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare i Dati generali della fattura ID=" & DataGridView1.Item(1, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView1.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each new selection refreshes TextBox78 with the description stored for the chosen code.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
        TextBox78.Text = RicavaDescrizioneCausale(ComboBox14.Text)
    End Sub

    ''' <summary>
    ''' Looks up the DESCRIZIONE for a code in the Modello770S table and returns an empty string
    ''' when the code is not found. It first counts matching rows, and only runs the second query
    ''' when the count is above zero, so Read is never relied on for an empty result.
    ''' </summary>
    Function RicavaDescrizioneCausale(ByVal codice As String)
        Dim descrizione As String = ""
        Dim cmd As OleDb.OleDbCommand
        Dim rdr As OleDb.OleDbDataReader
        Dim numRec As Integer

        ' The shared connection is opened only if it is closed, and it is closed again at the end
        ' even if it was already open on entry.
        If objConnectionFTPA.State = ConnectionState.Closed Then
            objConnectionFTPA.Open()
        End If

        Dim SQLstring = "SELECT count(*) FROM Modello770S WHERE CODICE=?"

        cmd = New OleDb.OleDbCommand(SQLstring, objConnectionFTPA)
        ' OleDb binds "?" placeholders by position, so the parameter name here does not have to
        ' match anything in the SQL.
        cmd.Parameters.AddWithValue("@CODICE", codice)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        numRec = rdr(0)
        rdr.Close()


        If numRec > 0 Then
            SQLstring = "SELECT DESCRIZIONE FROM Modello770S WHERE CODICE=?"
            Dim cmd2 = New OleDb.OleDbCommand(SQLstring, objConnectionFTPA)
            cmd2.Parameters.AddWithValue("@CODICE", codice)
            Dim rdr2 = cmd2.ExecuteReader()
            ' If several rows share the code, only the first one returned is used.
            rdr2.Read()
            descrizione = rdr2(0).ToString()
            rdr2.Close()
        End If

        If objConnectionFTPA.State = ConnectionState.Open Then
            objConnectionFTPA.Close()
        End If

        Return descrizione
    End Function

#End Region


    '*****************************
    '     SCONTO MAGGIORAZIONE
    '*****************************
#Region "Sconto Maggiornazione"
    ''' <summary>
    ''' Adds a row and then resets the inputs, so the reset must come second or the row would take
    ''' the default values.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AggiungiScontoMaggiornazioneDatiGenerali()
        ResetScontoMaggiornazioneDatiGenerali()
    End Sub
    Private Sub AggiungiScontoMaggiornazioneDatiGenerali()
        '***** DATA_GRID_VIEW:DataGridView6
        DataGridView6.Rows.Add(1)
        ' Column 0 holds the row's position in the grid; column 1 is the invoice key that links
        ' the row to that invoice.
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
    ''' Puts the amount fields back to "0.00" so the next entry starts from numeric defaults.
    ''' </summary>
    Private Sub ResetScontoMaggiornazioneDatiGenerali()
        ComboBox18.Text = ""
        TextBox89.Text = "0.00"
        TextBox88.Text = "0.00"
    End Sub

    Private Sub DataGridView6_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView6.CellContentClick

    End Sub
    ''' <summary>
    ''' Confirms and deletes the row that was right-clicked, showing its column 0 value in the
    ''' prompt.
    ''' </summary>
    Private Sub DataGridView6_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView6.CellMouseDown
        '***** DATA_GRID_VIEW:DataGridView6
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare lo Sconto/Maggiorazione dei Dati Generali ID_Riga " & DataGridView6.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView6.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub


#End Region

    '**************************************
    '     CASSA PREVIDENZIALE DATI GENERALI
    '**************************************
#Region "Cassa Previdenziale Dati Generali"

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        AggiungiCassaPrevidenzialeDatiGenerali()
        ResetCassaPrevidenzialeDatiGenerali()
    End Sub

    Private Sub AggiungiCassaPrevidenzialeDatiGenerali()
        '***** DATA_GRID_VIEW:DataGridView5
        DataGridView5.Rows.Add(1)
        DataGridView5.Item(0, DataGridView5.RowCount - 1).Value = DataGridView5.RowCount - 1
        DataGridView5.Item(1, DataGridView5.RowCount - 1).Value = TextBox41.Text
        ' Columns 2 and 7 are taken from the VARCombobox16 and VARCombobox15 values, not from the
        ' combo boxes' Text.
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

    ''' <summary>
    ''' Restores the cassa previdenziale inputs to their defaults after a row is added.
    ''' </summary>
    Private Sub ResetCassaPrevidenzialeDatiGenerali()
        ComboBox16.Text = ""
        TextBox83.Text = "0.00"
        TextBox82.Text = "0.00"
        TextBox81.Text = "0.00"
        TextBox84.Text = "0.00"
        ' Setting SelectedIndex to an index that is not in the list throws, for example 0 when the
        ' list is empty; the Catch then clears the text instead.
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
        '***** DATA_GRID_VIEW:DataGridView5
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare la Cassa Previdenziale ID_Riga " & DataGridView5.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView5.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

#End Region

    '**************************************
    '     DATI ORDINE ACQUISTO
    '**************************************

#Region "Dati Ordine Acquisto"

    '**************************************
    '     DATI ORDINE ACQUISTO
    '**************************************
    '*** Bottoni
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A purchase-order row must be tied to a detail line, so it is added only when a line
        ' number is chosen in ComboBox56.
        If ComboBox56.Text <> "" Then
            AggiungiDatiOrdineAcquisto()
            ResetDatiOrdineAcquisto()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    '*** Funzioni e procedure

    Private Sub ResetDatiOrdineAcquisto()
        Try
            ComboBox56.SelectedIndex = ComboBox56.SelectionStart
        Catch ex As Exception
            ComboBox56.Text = ""
        End Try
        ' Puts the expected format patterns back into the fields as placeholder text.
        TextBox94.Text = "AAAA-NN"
        TextBox95.Text = "AAAA-MM-GG"
        TextBox96.Text = ""
        TextBox97.Text = ""
        TextBox98.Text = ""
    End Sub

    Private Sub AggiungiDatiOrdineAcquisto()
        '***** DATA_GRID_VIEW:DataGridView7
        DataGridView7.Rows.Add(1)
        DataGridView7.Item(0, DataGridView7.RowCount - 1).Value = DataGridView7.RowCount - 1
        DataGridView7.Item(1, DataGridView7.RowCount - 1).Value = TextBox41.Text
        ' Column 2 stores the chosen detail-line number, linking this row to that line of the
        ' invoice.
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


    '**************************************
    '   DETTAGLIO LINEA DATI BENI SERVIZI
    '**************************************

#Region "Dati Beni e Servizi - Dettaglio Linea"

    ''' <summary>
    ''' The order matters: the reset empties TextBox160, and AssegnaNumeroDettaglioLinea then
    ''' rebuilds the line combos and writes the next line number into it.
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
    ''' Appends a detail line to DataGridView2 with 24 columns taken from the line inputs.
    ''' </summary>
    Private Sub AggiungiDatiBeniServiziDettaglioLinea()
        '***** DATA_GRID_VIEW:DataGridView2
        DataGridView2.Rows.Add(1)
        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount - 1
        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = TextBox41.Text
        ' Here "-" binds more tightly than "&", so RowCount - 1 is worked out first: line number
        ' "3" added as grid row 7 gives "3-7".
        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = (TextBox160.Text & "-" & DataGridView2.RowCount - 1)
        DataGridView2.Item(3, DataGridView2.RowCount - 1).Value = TextBox160.Text
        DataGridView2.Item(4, DataGridView2.RowCount - 1).Value = ComboBox19.Text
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
    ''' Counts the DataGridView2 rows for the current invoice, fills every line combo with 1 to that
    ''' count, and puts the count plus one into TextBox160 as the next line number. With 2 lines
    ''' stored, the combos hold 1 and 2 and TextBox160 becomes 3; with none, the combos stay empty
    ''' and it becomes 1.
    ''' </summary>
    Private Sub AssegnaNumeroDettaglioLinea()
        Dim X As Integer = 0

        ResetComboLinee()

        For I = 0 To DataGridView2.RowCount - 1
            ' The numbers come from this count, not from the line numbers stored in column 3, so
            ' after one of three lines is deleted the combos offer 1 and 2.
            If DataGridView2.Item(1, I).Value = TextBox41.Text Then
                X = X + 1
                RiempiComboLinee(X)
            End If
        Next

        ImpostaComboLinee()

        TextBox160.Text = (X + 1)
    End Sub

    ''' <summary>
    ''' All nine assignments share one Try, so the first one that throws (for example on an empty
    ''' list) skips the rest, and the exception is ignored.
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
    ''' Adds the same number to all nine combos, so their lists always stay the same length.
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
    ''' Empties the lists before they are rebuilt, so line numbers are not added twice.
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
    ''' Any change to the invoice key rebuilds the line numbers for that invoice.
    ''' </summary>
    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox41.TextChanged
        AssegnaNumeroDettaglioLinea()
    End Sub
    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    ''' <summary>
    ''' Deletes DataGridView2's current row after confirmation, then renumbers so the line combos
    ''' and the next line number match what is left.
    ''' </summary>
    Private Sub DataGridView2_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        '***** DATA_GRID_VIEW:DataGridView2
        If e.Button = MouseButtons.Right Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare i Dettagli Linea ID_Riga " & DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView2.Rows.RemoveAt(DataGridView2.CurrentRow.Index)
                AssegnaNumeroDettaglioLinea()

            End If
        End If
    End Sub



    ''' <summary>
    ''' Marking every key press as handled blocks typing, so the line combo can only take a value
    ''' picked from its list.
    ''' </summary>
    Private Sub ComboBox56_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox56.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox57_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox57.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox58_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox58.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox59_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox59.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox60_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox60.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Blocks typing in the same way, so only listed values can be chosen.
    ''' </summary>
    Private Sub ComboBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox22.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox22_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox22.SelectedIndexChanged

    End Sub
    Private Sub Panel34_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel34.Paint

    End Sub

    ''' <summary>
    ''' Shows the word for the chosen code in TextBox110 and enables TextBox177 only for "AC". An
    ''' unlisted code leaves TextBox110 as it was, and an empty selection clears it.
    ''' </summary>
    Private Sub ComboBox19_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox19.SelectedIndexChanged
        ' Copies ComboBox1's text into VARCombobox1 each time ComboBox19's selection changes.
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

#End Region

    '**********************************************
    '   DETTAGLIO LINEA DATI BENI SERVIZI
    '          CODICE ARTICOLO
    '**********************************************

#Region "Dati Beni e Servizi - Dettaglio Linea - Codice Articolo"

    ''' <summary>
    ''' An article code is stored only when a detail line is chosen in ComboBox26.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If ComboBox26.Text <> "" Then
            AggiungiCodiceArticolo()
            ResetCodiceArticolo()
        Else
            MsgBox("Nessuna Linea Selezionata!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub ResetCodiceArticolo()
        Try
            ComboBox26.SelectedIndex = ComboBox26.SelectionStart
        Catch ex As Exception
            ComboBox26.Text = ""
        End Try
        ComboBox20.Text = ""
        TextBox155.Text = ""
    End Sub

    Private Sub AggiungiCodiceArticolo()
        '***** DATA_GRID_VIEW:DataGridView3
        DataGridView3.Rows.Add(1)
        ' Column 2 keeps the line number so the code can be matched to its detail line.
        DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = DataGridView3.RowCount - 1
        DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = TextBox41.Text
        DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = ComboBox26.Text
        DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = ComboBox20.Text
        DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = TextBox155.Text

        TabControl9.SelectedTab = TabPage46
        TabControl5.SelectedTab = TabPage25
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Deletes DataGridView3's current row after confirmation, showing its column 0 value in the
    ''' prompt.
    ''' </summary>
    Private Sub DataGridView3_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        '***** DATA_GRID_VIEW:DataGridView3
        If e.Button = MouseButtons.Right Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare il Codice Articolo ID_Riga " & DataGridView3.Item(0, DataGridView3.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView3.Rows.RemoveAt(DataGridView3.CurrentRow.Index)
            End If
        End If
    End Sub


#End Region


    '**********************************************
    '   DETTAGLIO LINEA DATI BENI SERVIZI
    '          AltriDatlGestionali
    '**********************************************

#Region "Dati Beni e Servizi - Dettaglio Linea - Altri Dati Gestionali"

    ''' <summary>
    ''' Enables the inputs in Panel37 only while the checkbox is ticked; the two handlers below do
    ''' the same for their own panels.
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

#End Region

    ''' <summary>
    ''' Tries to select the item whose value matches the typed text, and ignores any exception this
    ''' raises.
    ''' </summary>
    Private Sub ComboBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.TextChanged
        Try
            ComboBox12.SelectedItem = ComboBox12.Text
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Builds a YYYY-MM-DD string by adding a zero before one-digit months and days: month 3
    ''' becomes "03", and day 12 stays "12".
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Dim MonthValue As String = ""
        Dim DayValue As String = ""
        If DateTimePicker1.Value.Month < 10 Then MonthValue = "0"
        If DateTimePicker1.Value.Day < 10 Then DayValue = "0"
        TextBox74.Text = DateTimePicker1.Value.Year & "-" & MonthValue & DateTimePicker1.Value.Month & "-" & DayValue & DateTimePicker1.Value.Day
    End Sub

    '***********************************************************
    '   DETTAGLIO LINEA DATI BENI SERVIZI
    '        SCONTO MAGGIORAZIONE DETTAGLIO LINEA
    '************************************************************
#Region "Dati Beni e Servizi - Dettaglio Linea - Sconto Maggiorazione"

    ''' <summary>
    ''' A line-level discount or surcharge is added only when both a line (ComboBox27) and a type
    ''' (ComboBox21) are chosen; a missing line is checked first and reported before a missing type.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        'ComboBox27.Text è il fulcro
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

End Class
