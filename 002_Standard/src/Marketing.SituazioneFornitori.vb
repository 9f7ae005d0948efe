' Builds a per-supplier summary of stock movements and handles the other controls on the marketing
' form. Button4 runs SituazioneFornitori, which clears DataGridView6 and then calls PreparaGriglia
' and RiempiGriglia in that order. PreparaGriglia creates one zeroed row per Fornitori record.
' RiempiGriglia then walks the Movimenti rows in the chosen date range, finds each item's supplier
' and prices, and adds the quantities and values to that supplier's row. Both methods share
' objConnection: each opens it if it is closed and closes it when done. Other handlers change
' headers or recompute through SituazioneMerce5, and Button5 exports to a timestamped copy of a
' template workbook.
Imports System.IO
Partial Public Class Marketing
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridView6 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            ' Selling shows the sales headers, and the unchecked state shows the unloading
            ' headers. In both cases the data is then recomputed.
            DataGridView3.Columns(6).HeaderText = "Vendite"
            DataGridView3.Columns(7).HeaderText = "(%)Vendite"
            Label21.Text = "Totale Vendita"
        Else
            DataGridView3.Columns(6).HeaderText = "Scarico"
            DataGridView3.Columns(7).HeaderText = "(%)Scarico"
            Label21.Text = "Totale Scarico"
        End If

        SituazioneMerce5()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

        ' Changing either date recomputes only while CheckBox1 is ticked. Toggling CheckBox1
        ' itself always recomputes.
        If CheckBox1.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

        If CheckBox1.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        SituazioneMerce5()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ModMerce.MdiParent = Principale
        ModMerce.Show()
        ' The form is shown first, then its TextBox1 receives column 1 of the selected
        ' DataGridView3 row. This needs a current row.
        ModMerce.TextBox1.Text = DataGridView3.Item(1, DataGridView3.CurrentRow.Index).Value

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        SituazioneFornitori()

    End Sub

    Private Sub SituazioneFornitori()

        ' Clearing first makes repeated clicks rebuild the grid instead of appending a second set
        ' of supplier rows.
        DataGridView6.Rows.Clear()

        PreparaGriglia()

        ' Must follow PreparaGriglia: rows are matched by the supplier ID that PreparaGriglia
        ' stores in cell 0.
        RiempiGriglia()

    End Sub

    ''' <summary>
    ''' Adds one row per supplier. The supplier's ID goes in cell 0 and a display name in cell 1.
    ''' Cells 2 to 7 start at zero, with the value cells as "0,00" text. The count is read first so
    ''' that exactly that many rows are added and filled.
    ''' </summary>
    Private Sub PreparaGriglia()

        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objReader As System.Data.OleDb.OleDbDataReader
        Dim strSQL As Object
        Dim Conta As Integer

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strSQL = "SELECT Count(*) FROM Fornitori"

        objCommand = New System.Data.OleDb.OleDbCommand(strSQL, objConnection)

        objReader = objCommand.ExecuteReader

        objReader.Read()

        Conta = objReader.Item(0)

        objReader.Close()

        If Conta > 0 Then

            DataGridView6.Rows.Add(Conta)

            strSQL = "SELECT * FROM Fornitori"

            Dim cmd As New OleDb.OleDbCommand(strSQL, objConnection)
            Dim reader As OleDb.OleDbDataReader = cmd.ExecuteReader

            For i = 0 To Conta - 1
                reader.Read()

                DataGridView6.Rows(i).Cells(0).Value = reader.Item(0)
                ' A blank column 1 (trailing spaces ignored) falls back to columns 2 and 3 joined
                ' by a space.
                If reader.Item(1).ToString.TrimEnd(" ") <> "" Then
                    DataGridView6.Rows(i).Cells(1).Value = reader.Item(1)
                Else
                    DataGridView6.Rows(i).Cells(1).Value = reader.Item(2) & " " & reader.Item(3)
                End If

                DataGridView6.Rows(i).Cells(2).Value = 0
                DataGridView6.Rows(i).Cells(4).Value = 0
                DataGridView6.Rows(i).Cells(6).Value = 0
                DataGridView6.Rows(i).Cells(3).Value = "0,00"
                DataGridView6.Rows(i).Cells(5).Value = "0,00"
                DataGridView6.Rows(i).Cells(7).Value = "0,00"

                ' Cyan marks the loading quantity and value pair, and lime marks the unloading
                ' pair.
                DataGridView6.Rows(i).Cells(2).Style.BackColor = Color.Cyan
                DataGridView6.Rows(i).Cells(3).Style.BackColor = Color.Cyan
                DataGridView6.Rows(i).Cells(4).Style.BackColor = Color.Lime
                DataGridView6.Rows(i).Cells(5).Style.BackColor = Color.Lime
            Next

            reader.Close()

        End If

        ' RiempiGriglia reopens the connection itself, so closing it here does not break the
        ' sequence.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Accumulates, for each supplier row, the loaded quantity and value in cells 2 and 3 and the
    ''' unloaded quantity and value in cells 4 and 5. It also keeps the quantity balance (loaded
    ''' minus unloaded) in cell 6 and the value balance (unloaded minus loaded) in cell 7. Grand
    ''' totals go to TextBox12, TextBox11 and TextBox10.
    ''' </summary>
    Private Sub RiempiGriglia()

        Dim objCommand As System.Data.OleDb.OleDbCommand
        Dim objReader As System.Data.OleDb.OleDbDataReader
        Dim objCommand1 As System.Data.OleDb.OleDbCommand
        Dim objReader1 As System.Data.OleDb.OleDbDataReader
        Dim dblUnitaCarico As Double
        Dim intUnitaVendite As Double
        Dim Tipo As String
        Dim ConFornitori As Integer
        Dim Qta As Integer
        Dim i As Integer
        Dim Riga As Integer
        Dim Op1 As String
        Dim StrSql1 As Object
        Dim objCommand4 As System.Data.OleDb.OleDbCommand
        Dim objReader4 As System.Data.OleDb.OleDbDataReader
        Dim Fornitore As Integer
        Dim DataFin As DateTime
        Dim DataIni As DateTime
        Dim Con As String
        Dim objCommand2 As System.Data.OleDb.OleDbCommand
        Dim objReader2 As System.Data.OleDb.OleDbDataReader


        ' The comparisons below are strict, so the bounds are widened by a day. With pickers on
        ' days 10 and 12, the bounds become 9 and 13, and date-only values on days 10, 11 and 12
        ' pass.
        DataIni = DateTimePicker4.Value.Date.AddDays(-1)
        DataFin = DateTimePicker3.Value.Date.AddDays(1)

        Tipo = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' CheckBox3 alone gives " AND ( Tipologia='CARICO'  )". Both boxes give "AND ( ... OR
        ' Tipologia='SCARICO' )". CheckBox2 alone gives "AND Tipologia='SCARICO'". With neither
        ' box ticked there is no type filter, and rows are read but nothing is added.
        If CheckBox3.Checked = True Then
            Con = " AND ( Tipologia='CARICO' "
        Else
            Con = ""
        End If

        If CheckBox2.Checked = True Then
            If Not CheckBox3.Checked = True Then
                Op1 = " AND Tipologia='SCARICO'"
            Else
                Op1 = " OR Tipologia='SCARICO' )"
            End If

        Else
            If Not CheckBox3.Checked = True Then
                Op1 = ""
            Else
                Op1 = ")"
            End If
        End If

        ' OleDb binds "?" markers by position, so DataIni must be added before DataFin in both
        ' commands.
        StrSql1 = "SELECT Count(*) FROM Movimenti WHERE DATA>? AND DATA<?" & Con & " " & Op1
        objCommand = New System.Data.OleDb.OleDbCommand(StrSql1, objConnection)
        objCommand.Parameters.AddWithValue("@DataIni", DataIni)
        objCommand.Parameters.AddWithValue("@DataFin", DataFin)

        objReader = objCommand.ExecuteReader

        objReader.Read()

        ' The loop reads exactly this many rows, so this count must use the same WHERE clause as
        ' the detail query.
        ConFornitori = objReader.Item(0)

        objReader.Close()

        StrSql1 = "SELECT Merce,Tipologia,Quantita FROM Movimenti WHERE DATA>? AND DATA<?" & Con & " " & Op1

        objCommand1 = New System.Data.OleDb.OleDbCommand(StrSql1, objConnection)
        objCommand1.Parameters.AddWithValue("@DataIni", DataIni)
        objCommand1.Parameters.AddWithValue("@DataFin", DataFin)

        objReader1 = objCommand1.ExecuteReader
        Dim TotCarico As Double = 0
        Dim TotScarico As Double = 0

        For i = 0 To ConFornitori - 1

            objReader1.Read()

            Tipo = objReader1.Item(1)
            Qta = objReader1.Item(2)

            ' The item in column 0 of the movement is looked up twice: in Merce for its supplier
            ' ID, and in Materiale for its selling price PrezzoV and purchase price PrezzoA.
            StrSql1 = "SELECT FornitoreID FROM Merce WHERE ID=?"
            objCommand2 = New System.Data.OleDb.OleDbCommand(StrSql1, objConnection)
            objCommand2.Parameters.AddWithValue("@ID", objReader1.Item(0))

            objReader2 = objCommand2.ExecuteReader

            objReader2.Read()

            Fornitore = objReader2.Item(0)

            objReader2.Close()

            StrSql1 = "SELECT PrezzoV,PrezzoA FROM Materiale WHERE Merce=?"

            objCommand4 = New System.Data.OleDb.OleDbCommand(StrSql1, objConnection)
            objCommand4.Parameters.AddWithValue("@Merce", objReader1.Item(0))

            objReader4 = objCommand4.ExecuteReader

            objReader4.Read()

            ' If no Materiale row exists or a price is null, reading it throws, and the price
            ' counts as 0. The movement's quantity is still added.
            Try
                intUnitaVendite = objReader4.Item(0)
            Catch ex As Exception
                intUnitaVendite = 0
            End Try

            Try
                dblUnitaCarico = objReader4.Item(1)
            Catch ex As Exception
                dblUnitaCarico = 0
            End Try

            objReader4.Close()

            ' The loop does not stop at a match, so with duplicate IDs the last row wins. A
            ' supplier with no row skips the movement.
            Riga = -1
            For j = 0 To DataGridView6.Rows.Count - 1
                If DataGridView6.Rows(j).Cells(0).Value = Fornitore Then
                    Riga = j
                End If

            Next

            If Riga < 0 Then Continue For

            ' A load adds to the loaded pair and to the quantity balance, and subtracts its cost
            ' from the value balance. Example: 5 units at PrezzoA 2.5 give +5, +12.5, +5 and
            ' -12.5. Movements whose supplier ID is -1 are never counted.
            If Tipo = "CARICO" And CheckBox3.Checked = True And Not Fornitore = "-1" Then
                DataGridView6.Rows(Riga).Cells(2).Value += Qta
                DataGridView6.Rows(Riga).Cells(3).Value += Qta * dblUnitaCarico
                DataGridView6.Rows(Riga).Cells(6).Value += Qta
                DataGridView6.Rows(Riga).Cells(7).Value -= Qta * dblUnitaCarico
                TotCarico = TotCarico + Qta * dblUnitaCarico
            End If

            ' An unload mirrors this using the selling price. Continuing the example, 3 units at
            ' PrezzoV 4 give +3 and +12, bring cell 6 to 2, and bring cell 7 to -0.5, which then
            ' shows red.
            If Tipo = "SCARICO" And CheckBox2.Checked = True And Not Fornitore = "-1" Then
                DataGridView6.Rows(Riga).Cells(4).Value += Qta
                DataGridView6.Rows(Riga).Cells(5).Value += Qta * intUnitaVendite
                DataGridView6.Rows(Riga).Cells(6).Value -= Qta
                DataGridView6.Rows(Riga).Cells(7).Value += Qta * intUnitaVendite
                TotScarico = TotScarico + Qta * intUnitaVendite
            End If

            ' Colours are recomputed after every movement, so each row ends with the colour of its
            ' final balance.
            If DataGridView6.Rows(Riga).Cells(6).Value < 0 Then
                DataGridView6.Rows(Riga).Cells(6).Style.ForeColor = Color.Red
            Else
                DataGridView6.Rows(Riga).Cells(6).Style.ForeColor = Color.Green
            End If
            If DataGridView6.Rows(Riga).Cells(7).Value < 0 Then
                DataGridView6.Rows(Riga).Cells(7).Style.ForeColor = Color.Red
            Else
                DataGridView6.Rows(Riga).Cells(7).Style.ForeColor = Color.Green
            End If

        Next

        objReader1.Close()

        ' Rounding is to two decimals, with halves away from zero, so 0.125 shows as 0.13.
        TextBox12.Text = Math.Round(TotCarico, 2, MidpointRounding.AwayFromZero)
        TextBox11.Text = Math.Round(TotScarico, 2, MidpointRounding.AwayFromZero)
        TextBox10.Text = Math.Round(TotScarico - TotCarico, 2, MidpointRounding.AwayFromZero)

        ' A difference of exactly zero shows red, just as a loss does.
        If TotScarico - TotCarico > 0 Then
            TextBox10.ForeColor = Color.Green
        Else
            TextBox10.ForeColor = Color.Red
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The confirmation appears only when Aperto equals 1.
        If Aperto = 1 Then
            MsgBox("Statistica aggiornata!", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub DataGridView2_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick

        ' A double-click copies columns 1 and 2 of the current DataGridView2 row into the two
        ' combo selections.
        ComboBox1.SelectedItem = DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value
        ComboBox2.SelectedItem = DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

        ' Only the button becoming checked recomputes. The button losing its check also raises
        ' CheckedChanged but is ignored, so a switch recomputes once.
        If RadioButton5.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If RadioButton3.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        If RadioButton4.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' The export is offered only when DataGridView3 has rows. Otherwise the user is told the
        ' table is empty.
        If DataGridView3.RowCount > 0 Then

            Dim Opzione As Integer

            Opzione = MsgBox("Esportare la tabella in formato Excel?", MsgBoxStyle.YesNo)

            If Opzione = MsgBoxResult.Yes Then

                If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim NomeFile As String

                    Dim Formato1 As String
                    Dim Formato2 As String
                    Dim Formato3 As String
                    Dim Formato4 As String
                    Dim Formato5 As String

                    'Creo il formato per tutti i timbri da aggiungere
                    Formato1 = ""
                    Formato2 = ""
                    Formato3 = ""
                    Formato4 = ""
                    Formato5 = ""

                    ' Each prefix pads a one-digit month, day, hour, minute or second to two
                    ' digits, so month 3 becomes "03". The name reads
                    ' Foglio_Marketing_year-MM-DD_HH-mm-ss.xlsx.
                    If Date.Today.Month < 10 Then
                        Formato1 = "0"
                    End If

                    If Date.Today.Day < 10 Then
                        Formato2 = "0"
                    End If

                    If DateTime.Now.Hour < 10 Then
                        Formato3 = "0"
                    End If

                    If DateTime.Now.Minute < 10 Then
                        Formato4 = "0"
                    End If

                    If DateTime.Now.Second < 10 Then
                        Formato5 = "0"
                    End If

                    NomeFile = "Foglio_Marketing_" & Date.Today.Year & "-" & Formato1 & Date.Today.Month & "-" & Formato2 & Date.Today.Day & "_" & Formato3 & DateTime.Now.Hour & "-" & Formato4 & DateTime.Now.Minute & "-" & Formato5 & DateTime.Now.Second & ".xlsx"

                    ' The blank template from the Files folder under the startup path is copied
                    ' first, and RiempiFileXLSX then writes into that copy. File.Copy sits outside
                    ' the Try below, so a failure here is not reported by its message.
                    File.Copy(Application.StartupPath & "\Files\Bianco.xlsx", FolderBrowserDialog1.SelectedPath & "\" & NomeFile)

                    ' Filling the workbook and opening it are guarded, and the message reports a
                    ' failure of either.
                    Try
                        RiempiFileXLSX(FolderBrowserDialog1.SelectedPath & "\" & NomeFile)
                        System.Diagnostics.Process.Start(FolderBrowserDialog1.SelectedPath & "\" & NomeFile)
                    Catch ex As Exception
                        MsgBox("Problema nella creazione del file!", MsgBoxStyle.Critical)
                    End Try

                End If

            End If

        Else
            MsgBox("La tabella è vuota!", MsgBoxStyle.Information)
        End If

    End Sub

End Class
