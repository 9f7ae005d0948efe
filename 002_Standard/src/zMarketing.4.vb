Imports MySql.Data.MySqlClient
Partial Public Class zMarketing
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Needs objConnection already open, as it never opens or closes it. Returns 0 when both
    ''' TextBox1 and TextBox2 are empty or the item has no Merce row.
    ''' </summary>
    Public Function CalcolaGiacenza(ByVal IDMerce As Integer)
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then

            Dim DataOnOff As String = "Off"
            Dim dataINIZIO As String = ""
            Dim datafine As String = ""
            dataINIZIO = CStr(DateTimePicker1.Value.Month) & "/" & CStr(DateTimePicker1.Value.Day) & "/" & CStr(DateTimePicker1.Value.Year)
            datafine = CStr(DateTimePicker2.Value.Month) & "/" & CStr(DateTimePicker2.Value.Day) & "/" & CStr(DateTimePicker2.Value.Year)
            dataINIZIO = Principale.DataMySql(DateTimePicker1.Value, "D")
            datafine = Principale.DataMySql(DateTimePicker2.Value, "D")

            Dim StrSql As String, intRowCount As Integer
            Dim objCommand As MySqlCommand, objDataReader As MySqlDataReader

            'OTTENGO IL NUMERO DI RIGHE
            StrSql = "SELECT count(*) FROM Merce WHERE ID=" & IDMerce & ""
            ' Checks that the item exists before summing, so an unknown ID gives 0 rather than
            ' running the movement queries.
            objCommand = New MySqlCommand(StrSql, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            intRowCount = CInt(objDataReader(0))
            objDataReader.Close()

            If intRowCount < 1 Then
                Return 0
            End If

            ' Both date bounds are inclusive here (>= and <=), unlike RiempiGriglia, which uses
            ' strict bounds on a widened range.
            StrSql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMerce & " and data>='" & dataINIZIO & "' and Data<='" & datafine & "' and Tipologia='CARICO'"
            Dim cmd3 As New MySqlCommand(StrSql, objConnection)
            Dim reader3 As MySqlDataReader = cmd3.ExecuteReader
            reader3.Read()
            intRowCount = CInt(reader3(0))
            reader3.Close()
            Dim CaricoTotale As Integer = 0
            ' SUM over no rows returns NULL, and CInt of a DBNull throws, so the sum runs only
            ' after the count finds rows.
            If intRowCount > 0 Then
                StrSql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMerce & " and data>='" & dataINIZIO & "' and DAta<='" & datafine & "' and Tipologia='CARICO'"
                Dim cmd4 As New MySqlCommand(StrSql, objConnection)
                Dim reader4 As MySqlDataReader = cmd4.ExecuteReader
                reader4.Read()
                CaricoTotale = CInt(reader4(0))
                reader4.Close()
            End If


            StrSql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMerce & " and data>='" & dataINIZIO & "' and DAta<='" & datafine & "' and Tipologia='SCARICO'"
            Dim cmd5 As New MySqlCommand(StrSql, objConnection)
            Dim reader5 As MySqlDataReader = cmd5.ExecuteReader
            reader5.Read()
            intRowCount = CInt(reader5(0))
            reader5.Close()
            Dim ScaricoTotale As Integer = 0
            If intRowCount > 0 Then
                StrSql = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMerce & " and data>='" & dataINIZIO & "' and DAta<='" & datafine & "' and Tipologia='SCARICO'"
                Dim cmd6 As New MySqlCommand(StrSql, objConnection)
                Dim reader6 As MySqlDataReader = cmd6.ExecuteReader
                reader6.Read()
                ScaricoTotale = CInt(reader6(0))
                reader6.Close()
            End If
            ' Net stock for the period, for example 10 received and 4 sold gives 6. Can be
            ' negative.
            Return CaricoTotale - ScaricoTotale

        Else
            Return 0
        End If



    End Function

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        SituazioneMerce5()
    End Sub
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Date changes refresh only while CheckBox1 is checked. Toggling CheckBox1 always
        ' refreshes.
        If CheckBox1.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If CheckBox1.Checked = True Then
            SituazioneMerce5()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        SituazioneMerce5()
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModMerce.MdiParent = Principale
        zModMerce.Show()
        ' Requires a selected row in DataGridView3. Column 1 of that row goes into
        ' zModMerce.TextBox1.
        zModMerce.TextBox1.Text = DataGridView3.Item(1, DataGridView3.CurrentRow.Index).Value
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.SituazioneFornitori()
    End Sub


    Private Sub SituazioneFornitori()

        ' Clearing first keeps one grid row per supplier. Leftover rows would add duplicate
        ' supplier IDs, and the row lookup in RiempiGriglia keeps the last match.
        DataGridView6.Rows.Clear()
        Call PreparaGriglia()
        Call RiempiGriglia()
    End Sub

    ''' <summary>
    ''' Column layout is 0 supplier ID, 1 name, 2/3 received quantity/cost, 4/5 sold
    ''' quantity/revenue, 6/7 net quantity/value. Both connections are closed again on exit.
    ''' </summary>
    Private Sub PreparaGriglia()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()
        Dim StrSql As Object, intRowCount As Integer
        Dim objCommand As MySqlCommand, objDataReader As MySqlDataReader
        'OTTENGO IL NUMERO DI RIGHE
        StrSql = "SELECT Count(*) FROM Fornitori"
        objCommand = New MySqlCommand(StrSql, objConnectionbis)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        intRowCount = CInt(objDataReader(0))
        objDataReader.Close()
        If intRowCount > 0 Then
            ' Rows are added up front from the count, so grid row i matches the i-th reader row.
            ' The loop reads exactly that many rows.
            DataGridView6.Rows.Add(intRowCount)
            'ESEGUO LA LETTURA
            StrSql = "SELECT * FROM Fornitori"
            objCommand = New MySqlCommand(StrSql, objConnectionbis)
            objDataReader = objCommand.ExecuteReader
            For i = 0 To intRowCount - 1
                objDataReader.Read()
                DataGridView6.Rows(i).Cells(0).Value = objDataReader.Item(0)
                ' When column 1 is blank, the name is built from columns 2 and 3 joined by a
                ' space.
                If objDataReader.Item(1).ToString.TrimEnd(" "c) <> "" Then
                    DataGridView6.Rows(i).Cells(1).Value = objDataReader.Item(1)
                Else
                    DataGridView6.Rows(i).Cells(1).Value = objDataReader.Item(2) & " " & objDataReader.Item(3)
                End If

                DataGridView6.Rows(i).Cells(2).Value = 0
                DataGridView6.Rows(i).Cells(4).Value = 0
                DataGridView6.Rows(i).Cells(6).Value = 0

                ' The value columns start as text. The late-bound additions in RiempiGriglia turn
                ' them into numbers.
                DataGridView6.Rows(i).Cells(3).Value = "0,00"
                DataGridView6.Rows(i).Cells(5).Value = "0,00"
                DataGridView6.Rows(i).Cells(7).Value = "0,00"


                DataGridView6.Rows(i).Cells(2).Style.BackColor = Color.Cyan
                DataGridView6.Rows(i).Cells(3).Style.BackColor = Color.Cyan

                DataGridView6.Rows(i).Cells(4).Style.BackColor = Color.Lime
                DataGridView6.Rows(i).Cells(5).Style.BackColor = Color.Lime

            Next
            objDataReader.Close()


        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()

    End Sub

    Private Sub RiempiGriglia()
        Dim cmd1 As MySqlCommand
        Dim cmd2 As MySqlCommand
        ' Widened by a day on each side because the query uses > and <. For date-only values,
        ' picking the 5th to the 10th queries DATA>4th and DATA<11th, which covers the 5th to the
        ' 10th inclusive.
        Dim datainizio As Date = DateTimePicker4.Value.Date.AddDays(-1)
        Dim datafine As Date = DateTimePicker3.Value.Date.AddDays(1)
        Dim datainizioMySql As String = CStr(datainizio.Month) & "/" & CStr(datainizio.Day) & "/" & CStr(datainizio.Year)
        Dim datafineMySql As String = CStr(datafine.Month) & "/" & CStr(datafine.Day) & "/" & CStr(datafine.Year)
        Dim qq As Integer
        Dim Fornitore As Integer
        Dim riga As Integer
        Dim quant As Integer
        Dim Prezzoacquisto As Double
        Dim Prezzovendita As Double
        Dim tipologia As String
        Dim Cell As System.Windows.Forms.DataGridViewCell

        Dim CaricoTotale As Double = 0
        Dim ScaricoTotale As Double = 0
        Dim SQL As Object
        Dim reader1 As MySqlDataReader
        Dim reader2 As MySqlDataReader
        Dim i As Integer
        tipologia = ""
        datainizioMySql = Principale.DataMySql(datainizio, "D")
        datafineMySql = Principale.DataMySql(datafine, "D")

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()
        Dim p1 As String
        Dim p2 As String
        ' The parentheses keep OR inside the AND. With both boxes checked this gives AND (
        ' Tipologia='CARICO' OR Tipologia='SCARICO' ). With only one box checked it gives a single
        ' condition. With neither, there is no type filter, but nothing is then added to the grid.
        If CheckBox3.Checked = True Then p1 = " AND ( Tipologia='CARICO' " Else p1 = ""
        If CheckBox2.Checked = True Then
            If CheckBox3.Checked = True Then
                p2 = " OR Tipologia='SCARICO' )"
            Else
                p2 = " AND Tipologia='SCARICO'"
            End If
        Else
            If CheckBox3.Checked = True Then p2 = ")" Else p2 = ""

        End If


        SQL = "SELECT Count(*) FROM Movimenti WHERE DATA>'" & datainizioMySql & "' AND DATA<'" & datafineMySql & "'" & p1 & " " & p2
        cmd1 = New MySqlCommand(SQL, objConnection)
        reader1 = cmd1.ExecuteReader
        reader1.Read()

        qq = CInt(reader1(0))
        reader1.Close()


        ' Must keep the same WHERE as the count query, because the loop reads exactly qq rows.
        SQL = "SELECT Merce,Tipologia,Quantita FROM Movimenti WHERE DATA>'" & datainizioMySql & "' AND DATA<'" & datafineMySql & "'" & p1 & " " & p2

        ' Runs on objConnectionbis because the Merce and Materiale lookups inside the loop use
        ' objConnection while this reader stays open. A MySQL connection allows only one open
        ' reader at a time.
        cmd2 = New MySqlCommand(SQL, objConnectionbis)
        reader2 = cmd2.ExecuteReader

        For i = 0 To qq - 1
            reader2.Read()
            tipologia = CStr(reader2(1))
            quant = CInt(reader2(2))
            SQL = "SELECT FornitoreID FROM Merce WHERE ID=" & reader2(0)
            Dim CMD2A As MySqlCommand = New MySqlCommand(SQL, objConnection)
            Dim READER2A As MySqlDataReader = CMD2A.ExecuteReader
            READER2A.Read()
            Fornitore = CInt(READER2A(0))
            READER2A.Close()
            SQL = "SELECT PrezzoV,PrezzoA FROM Materiale WHERE Merce=" & reader2(0)

            Dim CMD2B As MySqlCommand = New MySqlCommand(SQL, objConnection)
            Dim READER2B As MySqlDataReader = CMD2B.ExecuteReader
            READER2B.Read()
            ' A NULL price, or no Materiale row at all, makes the read throw. That price is then
            ' counted as 0.
            Try
                Prezzovendita = CDbl(READER2B(0))
            Catch ex As Exception
                Prezzovendita = 0
            End Try
            Try
                Prezzoacquisto = CDbl(READER2B(1))
            Catch ex As Exception
                Prezzoacquisto = 0
            End Try
            READER2B.Close()
            For p = 0 To DataGridView6.Rows.Count - 1
                If DataGridView6.Rows(p).Cells(0).Value = Fornitore Then riga = p
            Next
            ' Receipts add to quantity and subtract their cost from the net value. Sales subtract
            ' from quantity and add their revenue. Example: 10 received at 5.00 and 4 sold at
            ' 12.00 give net quantity 6 and net value -50 + 48 = -2.
            If tipologia = "CARICO" And CheckBox3.Checked = True And Fornitore <> "-1" Then
                Cell = DataGridView6.Rows(riga).Cells(2)
                Cell.Value = Cell.Value + quant
                Cell = DataGridView6.Rows(riga).Cells(3)
                Cell.Value = Cell.Value + quant * Prezzoacquisto
                Cell = DataGridView6.Rows(riga).Cells(6)
                Cell.Value = Cell.Value + quant
                Cell = DataGridView6.Rows(riga).Cells(7)
                Cell.Value = Cell.Value - quant * Prezzoacquisto
                CaricoTotale = CaricoTotale + (quant * Prezzoacquisto)

            End If
            If tipologia = "SCARICO" And CheckBox2.Checked = True And Fornitore <> "-1" Then
                Cell = DataGridView6.Rows(riga).Cells(4)

                Cell.Value = Cell.Value + quant

                Cell = DataGridView6.Rows(riga).Cells(5)
                Cell.Value = Cell.Value + quant * Prezzovendita
                Cell = DataGridView6.Rows(riga).Cells(6)
                Cell.Value = Cell.Value - quant
                Cell = DataGridView6.Rows(riga).Cells(7)
                Cell.Value = Cell.Value + quant * Prezzovendita
                ScaricoTotale = ScaricoTotale + (quant * Prezzovendita)

            End If
            ' Zero counts as green here, while the overall balance below shows zero in red.
            If DataGridView6.Rows(riga).Cells(6).Value < 0 Then
                DataGridView6.Rows(riga).Cells(6).Style.ForeColor = Color.Red
            Else
                DataGridView6.Rows(riga).Cells(6).Style.ForeColor = Color.Green
            End If

            If DataGridView6.Rows(riga).Cells(7).Value < 0 Then
                DataGridView6.Rows(riga).Cells(7).Style.ForeColor = Color.Red
            Else
                DataGridView6.Rows(riga).Cells(7).Style.ForeColor = Color.Green
            End If

        Next
        reader2.Close()

        TextBox12.Text = CaricoTotale
        TextBox11.Text = ScaricoTotale
        ' The balance is sales revenue minus purchase cost, summed over all rows counted above.
        TextBox10.Text = ScaricoTotale - CaricoTotale
        If ScaricoTotale - CaricoTotale > 0 Then TextBox10.ForeColor = Color.Green Else TextBox10.ForeColor = Color.Red
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()


    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ComboBox1.SelectedItem = DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value
        ComboBox2.SelectedItem = DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value

    End Sub

End Class
