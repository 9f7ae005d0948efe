' Builds a VAT summary from the PartitaDoppia table into four grids. RiempiIVAF and RiempiIVAR
' load rows whose Provenienza is 'Fattura' and 'FatturaR' into DataGridView6 and DataGridView7,
' one row per distinct IVA value, with the summed amount, the computed tax and their sum. Each
' also writes the tax-column total to a text box. RiempiIVAX merges DataGridView6, DataGridView7
' and DataGridView8 by the label in column 0 into DataGridView9 (DataGridView6 minus DataGridView7
' plus DataGridView8) and totals it into TextBox40. RiempiIVAX reads the grids as they stand, so
' the loaders and whatever fills DataGridView8 must run first for a current result; both loaders
' share objConnection and close it when they finish.
Partial Public Class PartitaDoppia
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView6 As DataGridView
    Friend WithEvents DataGridView9 As DataGridView
    Friend WithEvents DataGridView8 As DataGridView
    Friend WithEvents DataGridView7 As DataGridView
    Friend WithEvents TextBox40 As TextBox
    Friend WithEvents TextBox38 As TextBox
    Friend WithEvents TextBox37 As TextBox

    ''' <summary>
    ''' Merges the three source grids by matching column 0 as a string, so the labels must be
    ''' written the same way in each grid (the loaders write them as the IVA value followed by "%").
    ''' Columns 1 to 3 are combined the same way in each of the three passes below, and each key
    ''' gets one output row.
    ''' </summary>
    Private Sub RiempiIVAX()
        Dim filter As String
        Dim conto As String
        conto = ""
        filter = "1"
        filter = ImpostaFiltro(filter)
        Dim righeiva As Integer
        Dim righeivaR As Integer
        Dim righeivaF As Integer
        Dim righeive As Integer
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Xdr As System.Data.OleDb.OleDbDataReader
        Dim valoreA As Double
        Dim valoreB As Double
        Dim valoreC As Double
        Dim rigaI As Integer
        Dim Bivasiex As String = ""
        Dim flagex As Integer
        Dim stop1 As String
        Dim usc As Boolean
        Dim i0 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        usc = False

        ' The summary is rebuilt from scratch each call, so calling it twice does not duplicate
        ' rows.
        DataGridView9.Rows.Clear()
        righeivaF = DataGridView6.RowCount
        righeivaR = DataGridView7.RowCount
        righeiva = DataGridView8.RowCount

        righeive = righeivaF + righeivaR + righeiva
        conto = "0"
        ' First pass: every DataGridView6 row yields one output row, including duplicate labels;
        ' each such duplicate subtracts and adds all matching rows again. Example: DataGridView6
        ' "22%" 1000/220/1220 and DataGridView7 "22%" 300/66/366 give 700/154/854.
        For i = 0 To righeivaF - 1

            conto = DataGridView6.Item(0, i).Value
            valoreA = DataGridView6.Item(1, i).Value
            valoreB = DataGridView6.Item(2, i).Value
            valoreC = DataGridView6.Item(3, i).Value
            ' Every matching DataGridView7 row is subtracted, not just the first, so repeated
            ' labels in DataGridView7 are all netted off.
            For j = 0 To righeivaR - 1
                If conto = DataGridView7.Item(0, j).Value Then
                    valoreA = valoreA - DataGridView7.Item(1, j).Value
                    valoreB = valoreB - DataGridView7.Item(2, j).Value
                    valoreC = valoreC - DataGridView7.Item(3, j).Value
                End If
            Next

            ' DataGridView8 amounts with the same label are added on top of the netted figures.
            For j = 0 To righeiva - 1
                If conto = DataGridView8.Item(0, j).Value Then
                    valoreA = valoreA + DataGridView8.Item(1, j).Value
                    valoreB = valoreB + DataGridView8.Item(2, j).Value
                    valoreC = valoreC + DataGridView8.Item(3, j).Value
                End If
            Next

            ' Values are rounded to 2 decimals only for display; the running doubles keep full
            ' precision until reset.
            DataGridView9.Rows.Add(1)
            DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = conto
            DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = Math.Round(valoreA, 2)
            ' A negative figure, for example when DataGridView7 exceeds DataGridView6 for a rate,
            ' is shown in red; the style is set per cell, so other columns of the row keep their
            ' colour.
            If valoreA < 0 Then

                DataGridView9.Item(1, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

            End If
            DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = Math.Round(valoreB, 2)
            If valoreB < 0 Then

                DataGridView9.Item(2, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

            End If
            DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = Math.Round(valoreC, 2)
            If valoreC < 0 Then

                DataGridView9.Item(3, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

            End If
            ' The accumulators must be zeroed here, because the next key starts adding from them
            ' rather than reassigning them.
            valoreA = 0
            valoreB = 0
            valoreC = 0
        Next
        stop1 = "No"
        flagex = 0
        ' Second pass: DataGridView7 labels that have no DataGridView6 row would otherwise be
        ' lost, so they get their own row starting from zero minus the DataGridView7 amounts.
        For i = 0 To righeivaR - 1
            conto = DataGridView7.Item(0, i).Value
            ' Preset to "si" so that an empty DataGridView6 (inner loop not entered) still counts
            ' as "not found".
            stop1 = "si"
            ' The loop exits on the first match, so stop1 ends as "no" when any DataGridView6 row
            ' matches and as "si" only when none does.
            For j = 0 To righeivaF - 1
                If conto = DataGridView6.Item(0, j).Value Then
                    stop1 = "no"
                    Exit For   ' SE IL CONTO NON E' GIA STATO TROVATO ED E' NELLA FATTURE..RITUNA "NO"
                    ' CONTO GIA' INSERITO
                Else
                    stop1 = "si"
                End If
            Next
            If stop1 = "si" Then
                ' valoreA starts at zero here because it is reset after each row written in the
                ' first pass. Example: DataGridView7 "10%" 50/5/55 with no DataGridView6 row gives
                ' -50/-5/-55, shown in red.
                valoreA = valoreA - DataGridView7.Item(1, i).Value
                valoreB = valoreB - DataGridView7.Item(2, i).Value
                valoreC = valoreC - DataGridView7.Item(3, i).Value

                ' DataGridView8 amounts for the same label are added back, as in the first pass.
                For j = 0 To righeiva - 1
                    If conto = DataGridView8.Item(0, j).Value Then
                        valoreA = valoreA + DataGridView8.Item(1, j).Value
                        valoreB = valoreB + DataGridView8.Item(2, j).Value
                        valoreC = valoreC + DataGridView8.Item(3, j).Value
                    End If
                Next


                DataGridView9.Rows.Add(1)
                DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = conto
                DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = Math.Round(valoreA, 2)
                If valoreA < 0 Then

                    DataGridView9.Item(1, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

                End If
                DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = Math.Round(valoreB, 2)
                If valoreB < 0 Then

                    DataGridView9.Item(2, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

                End If
                DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = Math.Round(valoreC, 2)
                If valoreC < 0 Then

                    DataGridView9.Item(3, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

                End If

                valoreA = 0
                valoreB = 0
                valoreC = 0
            End If
        Next
        stop1 = "no"
        flagex = 0


        ' Third pass. Rates present in DataGridView8 but in neither DataGridView6 nor DataGridView7
        ' get their own row, starting from the DataGridView8 amounts.
        For i = 0 To righeiva - 1
            conto = DataGridView8.Item(0, i).Value
            ' Unlike the DataGridView6 check, the DataGridView7 check below does not reset stop1
            ' to "si" on a mismatch, so a match in either grid excludes the label.
            stop1 = "si"
            For j = 0 To righeivaF - 1
                If conto = DataGridView6.Item(0, j).Value Then
                    stop1 = "no"
                    Exit For
                Else
                    stop1 = "si"

                End If
            Next
            For j = 0 To righeivaR - 1
                If conto = DataGridView7.Item(0, j).Value Then
                    stop1 = "no"
                End If
            Next
            If stop1 = "si" Then
                valoreA = valoreA + DataGridView8.Item(1, i).Value
                valoreB = valoreB + DataGridView8.Item(2, i).Value
                valoreC = valoreC + DataGridView8.Item(3, i).Value

                For j = 0 To righeivaR - 1
                    If conto = DataGridView7.Item(0, j).Value Then
                        valoreA = valoreA - DataGridView7.Item(1, j).Value
                        valoreB = valoreB - DataGridView7.Item(2, j).Value
                        valoreC = valoreC - DataGridView7.Item(3, j).Value
                    End If
                Next
                DataGridView9.Rows.Add(1)
                DataGridView9.Item(0, DataGridView9.RowCount - 1).Value = conto
                DataGridView9.Item(1, DataGridView9.RowCount - 1).Value = Math.Round(valoreA, 2)
                If valoreA < 0 Then

                    DataGridView9.Item(1, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

                End If
                DataGridView9.Item(2, DataGridView9.RowCount - 1).Value = Math.Round(valoreB, 2)
                If valoreB < 0 Then

                    DataGridView9.Item(2, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

                End If
                DataGridView9.Item(3, DataGridView9.RowCount - 1).Value = Math.Round(valoreC, 2)
                If valoreC < 0 Then

                    DataGridView9.Item(3, DataGridView9.RowCount - 1).Style.ForeColor = Color.Red

                End If
                valoreA = 0
                valoreB = 0
                valoreC = 0
            End If
        Next
        ' TextBox40 totals column 2, the tax column, of the merged grid. The text is parsed back
        ' with CDbl each step, so the "0,00" seed and the partial sums depend on the current
        ' culture using a comma decimal separator.
        TextBox40.Text = "0,00"
        For rigaI = 0 To DataGridView9.RowCount - 1
            ' Rounding happens after every addition. Example: 44.004 becomes 44, then adding
            ' 10.006 gives 54.006, which rounds to 54.01.
            TextBox40.Text = Math.Round((CDbl(TextBox40.Text) * 1) + DataGridView9.Item(2, rigaI).Value, 2)

        Next
    End Sub
    ''' <summary>
    ''' Loads DataGridView6 with one row per distinct IVA value among the 'Fattura' rows that pass
    ''' the filter. It writes the label, the summed column 5, the summed tax and their sum, then
    ''' puts the tax total in TextBox37.
    ''' </summary>
    Private Sub RiempiIVAF()
        Dim filter As String
        Dim conto As String
        conto = ""
        filter = "1"
        filter = ImpostaFiltro(filter)
        Dim righeive As Integer
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Xdr As System.Data.OleDb.OleDbDataReader
        Dim valoreA As Double
        Dim aliiva As Double
        Dim rigaI As Integer
        Dim Bivasiex As String = ""
        Dim flagex As Integer
        Dim stop1 As String
        Dim bivasi(20) As String
        Dim grupiva As Double() '1''gruoppo aliva
        Dim contigv As Double()  '2'conto con grupi iva
        Dim percent As Double
        Dim totcontiv As Double
        Dim ss As Double()   '3'somma iva grupppi
        Dim usc As Boolean
        Dim numive As Integer
        Dim imponibile As Double
        Dim Xdr1 As System.Data.OleDb.OleDbDataReader
        Dim totiva As Integer
        Dim qq As Integer
        Dim k As Integer
        Dim ive As Integer
        Dim jive As Integer
        Dim rowiva As Double
        Dim cmd2 As System.Data.OleDb.OleDbCommand
        Dim Xdr2 As System.Data.OleDb.OleDbDataReader

        stop1 = "no"
        flagex = 0
        usc = False
        ' The loop below reads exactly this many distinct IVA values, so this count must match the
        ' rows returned by the distinct query.
        numive = Me.NumIve("F")
        DataGridView6.Rows.Clear()
        If numive > 0 Then

            ' The per-group arrays are indexed by the loop position ive and are freshly zeroed by
            ' ReDim, so the sums start at 0 on every call.
            ReDim ss(0 To numive + 1)    '3
            ReDim grupiva(0 To numive + 1)    '3
            ReDim contigv(0 To numive + 1)

            ' The filter text is concatenated into the SQL, while the IVA value is passed as a
            ' parameter.
            conto = "SELECT distinct(IVA) FROM PartitaDoppia WHERE Provenienza='Fattura' AND " & filter
            cmd = New System.Data.OleDb.OleDbCommand(conto, objConnection)
            Xdr = cmd.ExecuteReader

            For ive = 0 To numive - 1

                Xdr.Read()
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                ' The count query uses the same conditions as the detail query below, so the k
                ' loop reads exactly the rows the reader returns.
                conto = "SELECT Count(*) FROM PartitaDoppia WHERE Provenienza='Fattura' AND IVA=? AND " & filter
                cmd2 = New System.Data.OleDb.OleDbCommand(conto, objConnection)
                ' OleDb binds "?" placeholders by position, so the order of AddWithValue calls
                ' matters and the "@IVA" name is not used for matching.
                cmd2.Parameters.AddWithValue("@IVA", Xdr.Item(0))
                Xdr2 = cmd2.ExecuteReader
                Xdr2.Read()
                totiva = Xdr2.Item(0)
                Xdr2.Close()
                ' A distinct IVA value with no counted rows adds no grid row, so qq only points at
                ' rows that are actually filled.
                If totiva > 0 Then

                    ' Rows are later written at index qq, the row just added.
                    qq = DataGridView6.Rows.Add(1)
                    conto = "SELECT * FROM PartitaDoppia WHERE Provenienza='Fattura' AND IVA=? AND " & filter
                    cmd2 = New System.Data.OleDb.OleDbCommand(conto, objConnection)
                    cmd2.Parameters.AddWithValue("@IVA", Xdr.Item(0))
                    Xdr1 = cmd2.ExecuteReader

                    For k = 0 To totiva - 1
                        Xdr1.Read()

                        ' Tax per row is column 5 times column 6 divided by 100, rounded to 3
                        ' decimals before summing. Example: 200 and 22 give 44.
                        contigv(ive) = contigv(ive) + Math.Round(1 * (Xdr1.Item(5) / 100 * Xdr1.Item(6)), 3)

                        ' Column 5 is summed as the base amount for the group, each term rounded
                        ' to 3 decimals.
                        grupiva(ive) = grupiva(ive) + Math.Round(1 * Xdr1.Item(5), 3)
                        ss(ive) = ss(ive) + Math.Round(1 * Xdr1.Item(5) + 1 * (Xdr1.Item(5) / 100 * Xdr1.Item(6)), 3)

                    Next
                    ' The "%" suffix is part of the label that RiempiIVAX compares, so the grids
                    ' it merges must carry the same suffix.
                    DataGridView6.Item(0, qq).Value = Xdr.Item(0).ToString & "%"

                    Xdr1.Close()


                    DataGridView6.Item(1, qq).Value = grupiva(ive)
                    DataGridView6.Item(2, qq).Value = contigv(ive)
                    ' Column 3 is base plus tax. Example: 200 + 44 = 244.
                    DataGridView6.Item(3, qq).Value = Math.Round((grupiva(ive) + contigv(ive)), 3)
                End If

            Next
            Xdr.Close()
        End If

        ' The shared connection is closed whether or not any group was loaded.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' TextBox37 holds the rounded total of column 2 (tax), parsed back with CDbl each step, so
        ' it depends on a comma-decimal culture.
        TextBox37.Text = "0,00"
        For rigaI = 0 To DataGridView6.RowCount - 1
            TextBox37.Text = Math.Round((CDbl(TextBox37.Text) * 1) + DataGridView6.Item(2, rigaI).Value, 2)

        Next

    End Sub
    ''' <summary>
    ''' Loads DataGridView7 the same way as RiempiIVAF does for DataGridView6, but for 'FatturaR'
    ''' rows; the tax total goes to TextBox38.
    ''' </summary>
    Private Sub RiempiIVAR()
        Dim filter As String
        Dim conto As String
        conto = ""
        filter = "1"
        filter = ImpostaFiltro(filter)
        Dim righeive As Integer
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim Xdr As System.Data.OleDb.OleDbDataReader
        Dim valoreA As Double
        Dim aliiva As Double
        Dim rigaI As Integer
        Dim Bivasiex As String = ""
        Dim flagex As Integer
        Dim stop1 As String
        Dim bivasi(20) As String
        Dim grupiva As Double() '1''gruoppo aliva
        Dim contigv As Double()  '2'conto con grupi iva
        Dim percent As Double
        Dim totcontiv As Double
        Dim ss As Double()   '3'somma iva grupppi
        Dim usc As Boolean
        Dim numive As Integer
        Dim imponibile As Double
        Dim Xdr1 As System.Data.OleDb.OleDbDataReader
        Dim totiva As Integer
        Dim qq As Integer
        Dim k As Integer
        Dim ive As Integer
        Dim jive As Integer
        Dim rowiva As Double
        Dim cmd2 As System.Data.OleDb.OleDbCommand
        Dim Xdr2 As System.Data.OleDb.OleDbDataReader

        stop1 = "no"
        flagex = 0
        usc = False

        ' The "R" count must match the number of distinct IVA values returned below, because one
        ' value is read per loop pass.
        numive = Me.NumIve("R")
        DataGridView7.Rows.Clear()
        If numive > 0 Then

            ReDim ss(0 To numive + 1)    '3
            ReDim grupiva(0 To numive + 1)    '3
            ReDim contigv(0 To numive + 1)

            ' Only the Provenienza value differs from the DataGridView6 loader. Both loaders must
            ' apply the same filter so that RiempiIVAX nets like against like.
            conto = "SELECT distinct(IVA) FROM PartitaDoppia WHERE Provenienza='FatturaR' AND " & filter
            cmd = New System.Data.OleDb.OleDbCommand(conto, objConnection)
            Xdr = cmd.ExecuteReader

            For ive = 0 To numive - 1

                Xdr.Read()
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                conto = "SELECT Count(*) FROM PartitaDoppia WHERE Provenienza='FatturaR' AND IVA=? AND " & filter
                cmd2 = New System.Data.OleDb.OleDbCommand(conto, objConnection)
                cmd2.Parameters.AddWithValue("@IVA", Xdr.Item(0))
                Xdr2 = cmd2.ExecuteReader
                Xdr2.Read()
                totiva = Xdr2.Item(0)
                Xdr2.Close()
                If totiva > 0 Then

                    qq = DataGridView7.Rows.Add(1)
                    conto = "SELECT * FROM PartitaDoppia WHERE Provenienza='FatturaR' AND IVA=? AND " & filter
                    cmd2 = New System.Data.OleDb.OleDbCommand(conto, objConnection)
                    cmd2.Parameters.AddWithValue("@IVA", Xdr.Item(0))
                    Xdr1 = cmd2.ExecuteReader

                    For k = 0 To totiva - 1
                        Xdr1.Read()

                        contigv(ive) = contigv(ive) + Math.Round(1 * (Xdr1.Item(5) / 100 * Xdr1.Item(6)), 3)

                        grupiva(ive) = grupiva(ive) + Math.Round(1 * Xdr1.Item(5), 3)
                        ss(ive) = ss(ive) + Math.Round(1 * Xdr1.Item(5) + 1 * (Xdr1.Item(5) / 100 * Xdr1.Item(6)), 3)

                    Next
                    ' The label keeps the same "IVA%" form as DataGridView6, so RiempiIVAX can
                    ' match rates across the two grids.
                    DataGridView7.Item(0, qq).Value = Xdr.Item(0).ToString & "%"

                    Xdr1.Close()


                    DataGridView7.Item(1, qq).Value = grupiva(ive)
                    DataGridView7.Item(2, qq).Value = contigv(ive)
                    DataGridView7.Item(3, qq).Value = Math.Round((grupiva(ive) + contigv(ive)), 3)
                End If

            Next
            Xdr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' TextBox38 is built like TextBox37, summing column 2 of DataGridView7 with rounding to 2
        ' decimals after each addition.
        TextBox38.Text = "0,00"
        For rigaI = 0 To DataGridView7.RowCount - 1
            TextBox38.Text = Math.Round((CDbl(TextBox38.Text) * 1) + DataGridView7.Item(2, rigaI).Value, 2)

        Next
    End Sub

End Class
