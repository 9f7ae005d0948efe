' Builds the parts of an electronic invoice in in-memory DataGridView tables, keyed by the invoice
' ID typed in TextBox41. Each Aggiungi method copies form fields into a new grid row, with the
' row's position in column 0 and the invoice ID in column 1. The matching Reset method then
' restores the input fields to their defaults. AssegnaNumeroDettaglioLinea counts the
' DataGridView2 rows that belong to the current invoice and loads those line numbers into nine
' line-selector combos; several Add buttons refuse to run until a line is chosen there.
' Right-clicking a row in the grids deletes it after confirmation, and one lookup reads a
' description from the Modello770S table through the shared OleDb connection.
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.Data.SqlClient
Imports System
Imports System.Linq

Imports System.Security.Cryptography
Imports System.Math
Imports System.Net.Mime


Imports ExcelApp = Microsoft.Office.Interop.Excel

Imports System.IO.Compression
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Keeps at most one general-data row per invoice ID in DataGridView1. If a row already exists,
    ''' the user confirms the overwrite, and the old row's columns 5 and 6 are copied back into
    ''' TextBox75 and TextBox339 before it is removed, so the new row carries those stored values
    ''' instead of what was on screen.
    ''' </summary>
    Private Sub InsericiDatiGenerali()

        ' The check returns False as soon as any row has this invoice ID in column 1, which means
        ' a row already exists.
        If InsericiDatiGeneraliVerificaFattibilità() = False Then
            If MsgBox("I Dati generali della fauuta " & TextBox41.Text & " sono già stati inseriti." & vbCrLf & "Sovrascrivere i dati presenti con quelli visualizzati?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                ' Answering No leaves the grid unchanged and skips the insert entirely.
                Exit Sub
            Else
                'In questa funzione mi assicuro che se la riga che eseisteva avesse dei dati mancanti, in qualche modo poi vengano inseriti nel nuovo record
                For i = 0 To DataGridView1.RowCount - 1
                    ' The loop does not stop at the first match, so if several rows share the ID,
                    ' the last matching row's values are the ones left in the text boxes.
                    If DataGridView1.Item(1, i).Value = TextBox41.Text Then
                        TextBox75.Text = DataGridView1.Item(5, i).Value
                        TextBox339.Text = DataGridView1.Item(6, i).Value

                    End If
                Next

                'Dopo che il record è stato cercato e assicurate le informazioni in esso contenute, vegono eliminate.
                For i = DataGridView1.RowCount - 1 To 0 Step -1
                    ' Removal walks backwards so RemoveAt does not shift rows that have not been
                    ' checked yet; a forward loop would skip the row that follows each deleted
                    ' one.
                    If DataGridView1.Item(1, i).Value = TextBox41.Text Then
                        DataGridView1.Rows.RemoveAt(i)
                    End If
                Next

            End If

        End If

        'Inserisce il record Dei nuovi datigenerali 
        DataGridView1.Rows.Add(1)
        ' Column 0 receives the row's position at insert time, and it is not recomputed when other
        ' rows are later removed.
        DataGridView1.Item(0, DataGridView1.RowCount - 1).Value = DataGridView1.RowCount - 1
        DataGridView1.Item(1, (DataGridView1.RowCount - 1)).Value = TextBox41.Text
        DataGridView1.Item(2, (DataGridView1.RowCount - 1)).Value = ComboBox11.Text
        DataGridView1.Item(3, (DataGridView1.RowCount - 1)).Value = ComboBox12.Text
        DataGridView1.Item(4, (DataGridView1.RowCount - 1)).Value = TextBox74.Text
        DataGridView1.Item(5, (DataGridView1.RowCount - 1)).Value = TextBox75.Text
        DataGridView1.Item(6, (DataGridView1.RowCount - 1)).Value = TextBox339.Text

        ' When CheckBox2 is unchecked, columns 7 to 10 get empty strings, so values left in the
        ' disabled fields never reach the row.
        If CheckBox2.Checked = True Then
            DataGridView1.Item(7, (DataGridView1.RowCount - 1)).Value = ComboBox13.Text
            DataGridView1.Item(8, (DataGridView1.RowCount - 1)).Value = TextBox76.Text
            DataGridView1.Item(9, (DataGridView1.RowCount - 1)).Value = TextBox77.Text
            DataGridView1.Item(10, (DataGridView1.RowCount - 1)).Value = ComboBox14.Text

        Else
            DataGridView1.Item(7, (DataGridView1.RowCount - 1)).Value = ""
            DataGridView1.Item(8, (DataGridView1.RowCount - 1)).Value = ""
            DataGridView1.Item(9, (DataGridView1.RowCount - 1)).Value = ""
            DataGridView1.Item(10, (DataGridView1.RowCount - 1)).Value = ""

        End If
        ' CheckBox9 gates column 11 here and also column 15 below; when it is unchecked, both get
        ' empty strings.
        If CheckBox9.Checked = True Then
            DataGridView1.Item(11, (DataGridView1.RowCount - 1)).Value = TextBox79.Text
        Else
            DataGridView1.Item(11, (DataGridView1.RowCount - 1)).Value = ""
        End If
        DataGridView1.Item(12, (DataGridView1.RowCount - 1)).Value = TextBox87.Text
        DataGridView1.Item(13, (DataGridView1.RowCount - 1)).Value = TextBox90.Text
        DataGridView1.Item(14, (DataGridView1.RowCount - 1)).Value = TextBox91.Text

        If CheckBox9.Checked = True Then
            DataGridView1.Item(15, (DataGridView1.RowCount - 1)).Value = TextBox92.Text
        Else
            DataGridView1.Item(15, (DataGridView1.RowCount - 1)).Value = ""
        End If

        ' Switches the tab controls to the page holding the grid, so the user sees the inserted
        ' row.
        TabControl9.SelectedTab = TabPage43
        TabControl10.SelectedTab = TabPage49
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)

    End Sub


    ''' <summary>
    ''' The function has no declared return type, so it returns an Object holding a Boolean. It is
    ''' True only when no row in DataGridView1 has the current invoice ID, and an empty grid also
    ''' gives True.
    ''' </summary>
    Function InsericiDatiGeneraliVerificaFattibilità()
        Dim TotNumeroDiOccorrenze As Integer = 0
        For i = 0 To DataGridView1.RowCount - 1

            If DataGridView1.Item(1, i).Value = TextBox41.Text Then
                TotNumeroDiOccorrenze = TotNumeroDiOccorrenze + 1
            End If
        Next
        If TotNumeroDiOccorrenze = 0 Then
            ' L'inserimento è stato autorizzato
            Return True
        Else
            ' l'inserimento è impossibile, RIcerca fattura già effettuata
            Return False
        End If

    End Function

    ''' <summary>
    ''' This handler is intentionally left empty; deletion is handled on mouse-down instead.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Requiring RowIndex &gt;= 0 ignores clicks on the column header. Deleting a row does not
    ''' renumber column 0 of the remaining rows.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare i Dati generali della fattura ID=" & DataGridView1.Item(1, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView1.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Whenever the code in ComboBox14 changes, its description is refreshed; an unknown code gives
    ''' an empty description.
    ''' </summary>
    Private Sub ComboBox14_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox14.SelectedIndexChanged
        TextBox78.Text = RicavaDescrizioneCausale(ComboBox14.Text)
    End Sub

    ''' <summary>
    ''' Runs a count query first and reads DESCRIZIONE only when at least one row matches, so an
    ''' unknown code returns an empty string instead of failing on Read. The connection is opened
    ''' only if it is closed, but it is closed at the end whatever its state was on entry.
    ''' </summary>
    Function RicavaDescrizioneCausale(codice As String)
        Dim comando As OleDbCommand
        Dim sql As String

        Dim risultato As OleDbDataReader
        Dim numerodirecord As Integer
        Dim valoreritornodellafunzione As String = ""
        If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
        sql = "SELECT count(*) FROM Modello770S WHERE CODICE=?"
        comando = New OleDbCommand(sql, objConnectionFTPA)
        ' OleDb binds ? placeholders by position, so the parameter name is not used; only the
        ' order of adding matters.
        comando.Parameters.AddWithValue("@CODICE", codice)
        risultato = comando.ExecuteReader()
        ' count(*) always yields exactly one row, so a single Read is enough to reach the value.
        risultato.Read()
        numerodirecord = risultato.Item(0)
        ' The reader must be closed before the second command runs on the same connection, which
        ' allows only one open reader at a time.
        risultato.Close()
        If numerodirecord > 0 Then

            sql = "SELECT DESCRIZIONE FROM Modello770S WHERE CODICE=?"
            Dim comando770 As OleDbCommand
            comando770 = New OleDbCommand(sql, objConnectionFTPA)
            comando770.Parameters.AddWithValue("@CODICE", codice)
            Dim risultato770 As OleDbDataReader
            risultato770 = comando770.ExecuteReader()
            ' If several rows share the code, only the first row returned is used; a DBNull
            ' description becomes an empty string through ToString.
            risultato770.Read()
            valoreritornodellafunzione = risultato770.Item(0).ToString
            risultato770.Close()
        End If
        If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
        Return valoreritornodellafunzione
    End Function

    ''' <summary>
    ''' The field values are copied into the grid before Reset clears them; reversing the two calls
    ''' would insert a row of defaults.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AggiungiScontoMaggiornazioneDatiGenerali()
        ResetScontoMaggiornazioneDatiGenerali()
    End Sub

    ''' <summary>
    ''' No field is validated here, and the invoice ID and amounts are stored as the raw text of
    ''' their controls.
    ''' </summary>
    Private Sub AggiungiScontoMaggiornazioneDatiGenerali()
        'Inserisce il record 
        DataGridView6.Rows.Add(1)
        DataGridView6.Item(0, DataGridView6.RowCount - 1).Value = DataGridView6.RowCount - 1
        DataGridView6.Item(1, DataGridView6.RowCount - 1).Value = TextBox41.Text 'ID_FATTURA_
        DataGridView6.Item(2, DataGridView6.RowCount - 1).Value = ComboBox18.Text
        DataGridView6.Item(3, DataGridView6.RowCount - 1).Value = TextBox89.Text
        DataGridView6.Item(4, DataGridView6.RowCount - 1).Value = TextBox88.Text

        TabControl9.SelectedTab = TabPage43
        TabControl10.SelectedTab = TabPage14
        MsgBox("Dati Inseriti.", MsgBoxStyle.Information)
    End Sub

    Private Sub ResetScontoMaggiornazioneDatiGenerali()
        ComboBox18.Text = ""
        ' Amount fields are reset to the literal text "0.00", not to an empty value.
        TextBox89.Text = "0.00"
        TextBox88.Text = "0.00"
    End Sub

    Private Sub DataGridView6_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView6.CellContentClick

    End Sub

    Private Sub DataGridView6_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView6.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' The confirmation names the row by its column 0 position value, not by the invoice
            ' ID.
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare lo Sconto/Maggiorazione dei Dati Generali ID_Riga " & DataGridView6.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView6.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        AggiungiCassaPrevidenzialeDatiGenerali()
        ResetCassaPrevidenzialeDatiGenerali()
    End Sub

    ''' <summary>
    ''' Columns 2 and 7 take the form variables VARCombobox16 and VARCombobox15 rather than the text
    ''' of a control.
    ''' </summary>
    Private Sub AggiungiCassaPrevidenzialeDatiGenerali()
        'Inserisce Il record 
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
        Try
            ' SelectionStart is the caret position in the combo's edit text. With the caret at 0
            ' and a non-empty list, the first item is selected. An empty list, or a caret past the
            ' last item, throws ArgumentOutOfRangeException, and the catch clears the text
            ' instead.
            ComboBox15.SelectedIndex = ComboBox15.SelectionStart
        Catch ex As Exception
            ComboBox15.Text = ""
        End Try
        ComboBox62.Text = ""
        TextBox85.Text = ""
        TextBox86.Text = ""
    End Sub

    Private Sub DataGridView5_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView5.CellContentClick

    End Sub

    Private Sub DataGridView5_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView5.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare la Cassa Previdenziale ID_Riga " & DataGridView5.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView5.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' A purchase-order row needs a line number chosen in ComboBox56, whose items come from
        ' AssegnaNumeroDettaglioLinea.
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
        ' These strings are format hints shown to the user; unless they are overwritten, they are
        ' copied into the grid as typed.
        TextBox94.Text = "AAAA-NN"
        TextBox95.Text = "AAAA-MM-GG"
        TextBox96.Text = ""
        TextBox97.Text = ""
        TextBox98.Text = ""
    End Sub

    Private Sub AggiungiDatiOrdineAcquisto()
        DataGridView7.Rows.Add(1)
        ' Column 2 records the selected line number, which links this row to a line of the current
        ' invoice.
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
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Renumbering runs last so that TextBox160, which Reset has just cleared, receives the
        ' next free line number and the combos include the new line.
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
    ''' Column 2 joins the line number with the row position. Arithmetic binds tighter than &amp;,
    ''' so with TextBox160 = "3" and the new row at index 7 the value is "3-7".
    ''' </summary>
    Private Sub AggiungiDatiBeniServiziDettaglioLinea()

        DataGridView2.Rows.Add(1)
        DataGridView2.Item(0, DataGridView2.RowCount - 1).Value = DataGridView2.RowCount - 1
        DataGridView2.Item(1, DataGridView2.RowCount - 1).Value = TextBox41.Text
        DataGridView2.Item(2, DataGridView2.RowCount - 1).Value = TextBox160.Text & "-" & DataGridView2.RowCount - 1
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
        ' Column 15 takes TextBox167, which ResetAggiungiDatiBeniServiziDettaglioLinea does not
        ' clear, so its value carries over to the next line.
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
    ''' Line numbers are counts, not the values stored in column 3. With three DataGridView2 rows
    ''' for invoice "A" and two for "B", and TextBox41 = "A", the combos get 1, 2, 3 and TextBox160
    ''' becomes 4. After one of those lines is deleted, they show 1, 2 again.
    ''' </summary>
    Private Sub AssegnaNumeroDettaglioLinea()
        Dim TotaleOccorrenzeID_FATTURA_ As Integer = 0

        ' The combos are cleared first so repeated renumbering does not append duplicate numbers.
        ResetComboLinee()

        For i = 0 To DataGridView2.RowCount - 1

            If DataGridView2.Item(1, i).Value = TextBox41.Text Then
                TotaleOccorrenzeID_FATTURA_ = TotaleOccorrenzeID_FATTURA_ + 1
                RiempiComboLinee(TotaleOccorrenzeID_FATTURA_)
            End If
        Next

        ImpostaComboLinee()


        ' The integer count plus one is converted implicitly to text for the next line number.
        TextBox160.Text = TotaleOccorrenzeID_FATTURA_ + 1
    End Sub
    ''' <summary>
    ''' All nine assignments share one Try. When the invoice has no lines, ComboBox56 throws first
    ''' and none of the combos are set; in general, any combo after the first failing one is left
    ''' untouched.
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
    ''' The same number goes to all nine combos, so they always list identical line numbers.
    ''' </summary>
    Private Sub RiempiComboLinee(Numero As Integer)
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
    ''' Each keystroke in the invoice ID rebuilds the line combos and TextBox160 for the invoice now
    ''' typed.
    ''' </summary>
    Private Sub TextBox41_TextChanged(sender As Object, e As EventArgs) Handles TextBox41.TextChanged
        AssegnaNumeroDettaglioLinea()
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub DataGridView2_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' Renumbering after the delete keeps the combos and TextBox160 consistent with the
            ' remaining rows for this invoice.
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare i Dettagli Linea ID_Riga " & DataGridView2.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView2.Rows.RemoveAt(e.RowIndex)
                ' Dopo aver eliminato un dettaglio, lo ID_Linea viene reinizializzato
                AssegnaNumeroDettaglioLinea()
            End If
        End If
    End Sub

    'Blocca Combo
    Private Sub ComboBox56_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox56.KeyPress
        ' Marking each key press as handled discards typed characters, so these combos change only
        ' by choosing from their list.
        e.Handled = True
    End Sub
    Private Sub ComboBox57_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox57.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox58_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox58.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox59_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox59.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox60_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox60.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' ComboBox22 also accepts only list selections and ignores typing.
    ''' </summary>
    Private Sub ComboBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox22.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox22_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox22.SelectedIndexChanged

    End Sub

    Private Sub Panel34_Paint(sender As Object, e As PaintEventArgs) Handles Panel34.Paint

    End Sub

    Private Sub ComboBox19_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox19.SelectedIndexChanged
        ' VARCombobox1 is refreshed from ComboBox1 whenever ComboBox19 changes, independently of
        ' the code checks below.
        VARCombobox1 = ComboBox1.Text
        ' Known codes put a word into TextBox110. Any other non-empty code leaves its previous
        ' text unchanged.
        If ComboBox19.Text = "SC" Then
            TextBox110.Text = "sconto"
        End If
        If ComboBox19.Text = "PR" Then
            TextBox110.Text = "premio"
        End If
        If ComboBox19.Text = "AB" Then
            TextBox110.Text = "abbuono"
        End If
        ' TextBox177 is enabled only for the "AC" code and disabled for every other value,
        ' including empty.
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

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' An article code needs a line chosen in ComboBox26; otherwise nothing is added.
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
    ''' <summary>
    ''' Column 2 stores the selected line number, which ties the article code to a line of the
    ''' invoice in TextBox41.
    ''' </summary>
    Private Sub AggiungiCodiceArticolo()
        DataGridView3.Rows.Add(1)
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
    ''' A right-click on a data row deletes the article code after confirmation, without renumbering
    ''' the other rows.
    ''' </summary>
    Private Sub DataGridView3_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView3.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            If MsgBox("ATTENZIONE!!!" & vbCrLf & "Eliminare il Codice Articolo ID_Riga " & DataGridView3.Item(0, e.RowIndex).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DataGridView3.Rows.RemoveAt(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each of these check boxes enables or disables its own panel, so those input fields stay
    ''' locked until the box is ticked.
    ''' </summary>
    Private Sub CheckBox25_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox25.CheckedChanged
        If CheckBox25.Checked = True Then
            Panel37.Enabled = True
        Else
            Panel37.Enabled = False
        End If
    End Sub

    Private Sub CheckBox22_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox22.CheckedChanged
        If CheckBox22.Checked = True Then
            Panel38.Enabled = True
        Else
            Panel38.Enabled = False
        End If
    End Sub

    Private Sub CheckBox23_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox23.CheckedChanged
        If CheckBox23.Checked = True Then
            Panel36.Enabled = True
        Else
            Panel36.Enabled = False
        End If
    End Sub
    Private Sub ComboBox12_TextChanged(sender As Object, e As EventArgs) Handles ComboBox12.TextChanged
        Try

            ' When the typed text equals a list item, that item becomes the selected one; any
            ' exception is swallowed.
            ComboBox12.SelectedItem = ComboBox12.Text

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a yyyy-MM-dd string by adding a leading zero to one-digit months and days, so year Y,
    ''' month 3, day 5 gives "Y-03-05" in TextBox74.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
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

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Both a line in ComboBox27 and a type in ComboBox21 are required; each missing value
        ' shows its own message, and nothing is added or reset.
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

End Class
