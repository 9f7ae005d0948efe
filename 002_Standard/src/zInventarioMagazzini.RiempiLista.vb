' Builds an inventory list in DataGridView1: for each product that has rows in Movimenti up to the
' date in DateTimePicker1 (and, when CheckBox15 is ticked, from DateTimePicker2 on), it works out
' a net quantity and, if that quantity passes the checkbox filters, adds a row with that product's
' Merce record. With a single warehouse chosen in ComboBox1, CARICO and SCARICO rows are matched
' on Magazzino2, and SPOSTAMENTO rows are added when Magazzino2 matches and subtracted when
' Magazzino1 matches. With "Tutti", only CARICO minus SCARICO over all rows is used. The outer
' list of products is read on objConnection while objConnection2 and objConnection3 carry the
' per-product queries, and Label15 then reports the summed quantity and the row count.
Partial Public Class zInventarioMagazzini
    Inherits Form


    ''' <summary>
    ''' Appends rows to DataGridView1 and never clears it, so rows already in the grid stay and
    ''' count toward the Label15 total. Any runtime error jumps to the handler at the end, which
    ''' logs it and leaves whatever rows were added so far.
    ''' </summary>
    Private Sub riempilista()

        ' Every failing statement below, including a failed cast from a DBNull or a non-numeric
        ' value, lands at the errore label instead of raising an exception to the caller.
        On Error GoTo errore

        ' Whatever state objConnection was in, this pair leaves it freshly open, closing it first
        ' if it was already open; the same two-line pattern is used before each query on the other
        ' connections.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim STRSQL As String
        Dim DATA, DATA2, DATA3 As String
        ' dataoggi is late-bound (Object), so the .Month, .Day and .Year calls below are resolved
        ' at run time.
        Dim dataoggi As Object = DateTime.Today()

        DATA = dataoggi.Month & "/" & dataoggi.Day & "/" & dataoggi.Year
        DATA = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
        ' Only this last assignment reaches the queries: DATA becomes the string
        ' Principale.DataMySql builds from DateTimePicker1, and it is bound as the inclusive upper
        ' bound @data.
        DATA = Principale.DataMySql(DateTimePicker1.Value, "D")

        DATA2 = dataoggi.Month & "/" & dataoggi.Day & "/" & dataoggi.Year
        DATA2 = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year
        ' DATA2 likewise ends up as the Principale.DataMySql string for DateTimePicker2 and is
        ' bound as @data2, the inclusive lower bound used only when CheckBox15 is ticked.
        DATA2 = Principale.DataMySql(DateTimePicker2.Value, "D")


        ' DATA3 is pasted in front of every WHERE condition below; " 1 and " is a condition that
        ' is always true, so with CheckBox15 unticked the date filter is only Data<=@data.
        DATA3 = " 1 and "
        ' Ticked, the clause becomes " Data>=@data2 and ", giving the inclusive range
        ' @data2..@data, e.g. from the 1st to the 31st with both ends included.
        If CheckBox15.Checked = True Then
            DATA3 = " Data>=@data2 and  "
        End If

        ' Any text other than "Tutti" takes the per-warehouse branch; the warehouse value comes
        ' from MAGAZZINO at the combo's SelectedIndex, so the combo items must line up with
        ' MAGAZZINO's entries.
        If ComboBox1.Text <> "Tutti" Then

            ' Counts the distinct products first because the loop below reads exactly this many
            ' rows from the reader instead of testing rd.Read(); both queries share the same WHERE
            ' clause so the numbers match.
            STRSQL = "SELECT count(*) FROM ( SELECT distinct(Merce) FROM Movimenti WHERE " & DATA3 & " Data<=@data and Magazzino2=@magazzino) as T1"

            Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection)
            ' @data2 is bound on every command whether or not DATA3 references it, so one
            ' parameter set serves both forms of the clause.
            cmd3.Parameters.AddWithValue("@data", DATA)
            cmd3.Parameters.AddWithValue("@data2", DATA2)
            cmd3.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
            Dim rd3 As MySql.Data.MySqlClient.MySqlDataReader
            rd3 = cmd3.ExecuteReader()
            rd3.Read()
            Dim numero3 As Integer = rd3(0)
            rd3.Close()

            ' With zero products nothing is queried or added, and the grid only gets its totals
            ' recomputed below.
            If numero3 > 0 Then
                STRSQL = "SELECT distinct(Merce) FROM Movimenti WHERE " & DATA3 & " DAta<=@data and Magazzino2=@magazzino"
                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection)
                cmd.Parameters.AddWithValue("@data", DATA)
                cmd.Parameters.AddWithValue("@data2", DATA2)
                cmd.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                Dim rd As MySql.Data.MySqlClient.MySqlDataReader
                Dim ID As Integer
                Dim QUANTITA, QUANTITA2, QUANTITA3, QUANTITA4, QUANTITA5 As Double

                ' rd stays open on objConnection for the whole loop, which is why every
                ' per-product query runs on objConnection2 or objConnection3: a MySql connection
                ' cannot run another command while a data reader is open on it.
                rd = cmd.ExecuteReader()


                ' J is not declared here, so its type is inferred from the loop bounds; the loop
                ' body uses only rd(0), the current product.
                For J = 0 To numero3 - 1

                    ' Advances to the next distinct product; rd(0) is the Merce value used as
                    ' @merce in every query for this iteration and later as the Merce table ID.
                    rd.Read()

                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                    ' Each movement type is handled as a count followed by a sum only when the
                    ' count is positive: SUM over no rows gives NULL, and assigning that DBNull to
                    ' a Double would fail, so the guard leaves the total at 0 instead.
                    STRSQL = "SELECT count(*) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='CARICO' and Magazzino2=@magazzino"
                    Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                    cmd2.Parameters.AddWithValue("@data", DATA)
                    cmd2.Parameters.AddWithValue("@data2", DATA2)
                    cmd2.Parameters.AddWithValue("@merce", rd(0))
                    cmd2.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                    Dim rd2 As MySql.Data.MySqlClient.MySqlDataReader
                    rd2 = cmd2.ExecuteReader()
                    rd2.Read()
                    ' QUANTITA is reused as a scratch row count here and in the three later
                    ' counts, and only takes its final meaning at the net-quantity formula.
                    QUANTITA = rd2(0)
                    rd2.Close()

                    QUANTITA2 = 0

                    If QUANTITA > 0 Then


                        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()


                        ' QUANTITA2 becomes the total CARICO quantity for this product and
                        ' warehouse in the date range.
                        STRSQL = "SELECT sum(Quantita) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='CARICO' and Magazzino2=@magazzino"
                        Dim cmd32 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                        cmd32.Parameters.AddWithValue("@data", DATA)
                        cmd32.Parameters.AddWithValue("@data2", DATA2)
                        cmd32.Parameters.AddWithValue("@merce", rd(0))
                        cmd32.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                        Dim rd32 As MySql.Data.MySqlClient.MySqlDataReader
                        rd32 = cmd32.ExecuteReader()
                        rd32.Read()
                        QUANTITA2 = rd32(0)
                        rd32.Close()

                    End If


                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                    STRSQL = "SELECT count(*) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SCARICO' and Magazzino2=@magazzino"
                    Dim cmd4 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                    cmd4.Parameters.AddWithValue("@data", DATA)
                    cmd4.Parameters.AddWithValue("@data2", DATA2)
                    cmd4.Parameters.AddWithValue("@merce", rd(0))
                    cmd4.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                    Dim rd4 As MySql.Data.MySqlClient.MySqlDataReader
                    rd4 = cmd4.ExecuteReader()
                    rd4.Read()
                    QUANTITA = rd4(0)
                    rd4.Close()

                    QUANTITA3 = 0

                    If QUANTITA > 0 Then


                        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()


                        ' QUANTITA3 becomes the total SCARICO quantity, matched on Magazzino2 like
                        ' CARICO.
                        STRSQL = "SELECT sum(Quantita) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SCARICO' and Magazzino2=@magazzino"
                        Dim cmd33 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                        cmd33.Parameters.AddWithValue("@data", DATA)
                        cmd33.Parameters.AddWithValue("@data2", DATA2)
                        cmd33.Parameters.AddWithValue("@merce", rd(0))
                        cmd33.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                        Dim rd33 As MySql.Data.MySqlClient.MySqlDataReader
                        rd33 = cmd33.ExecuteReader()
                        rd33.Read()
                        QUANTITA3 = rd33(0)
                        rd33.Close()

                    End If

                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                    ' SPOSTAMENTO rows whose Magazzino1 is the chosen warehouse are counted here
                    ' and later subtracted from the stock.
                    STRSQL = "SELECT count(*) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SPOSTAMENTO' and Magazzino1=@magazzino"
                    Dim cmd5 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                    cmd5.Parameters.AddWithValue("@data", DATA)
                    cmd5.Parameters.AddWithValue("@data2", DATA2)
                    cmd5.Parameters.AddWithValue("@merce", rd(0))
                    cmd5.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                    Dim rd5 As MySql.Data.MySqlClient.MySqlDataReader
                    rd5 = cmd5.ExecuteReader()
                    rd5.Read()
                    QUANTITA = rd5(0)
                    rd5.Close()

                    QUANTITA4 = 0

                    If QUANTITA > 0 Then


                        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()


                        ' Unlike CARICO and SCARICO, the SPOSTAMENTO quantities are fetched row by
                        ' row and summed in the loop below rather than with SUM.
                        STRSQL = "SELECT Quantita FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SPOSTAMENTO' and Magazzino1=@magazzino"
                        Dim cmd34 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                        cmd34.Parameters.AddWithValue("@data", DATA)
                        cmd34.Parameters.AddWithValue("@data2", DATA2)
                        cmd34.Parameters.AddWithValue("@merce", rd(0))
                        cmd34.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                        Dim rd34 As MySql.Data.MySqlClient.MySqlDataReader
                        rd34 = cmd34.ExecuteReader()

                        Dim valore
                        ' The loop runs exactly as many times as the count just read, so every row
                        ' is added once; e.g. rows of 2 and 5 give QUANTITA4 = 7.
                        For i As Integer = 0 To QUANTITA - 1
                            rd34.Read()
                            valore = rd34(0)
                            QUANTITA4 = QUANTITA4 + rd34(0)
                        Next

                        rd34.Close()

                    End If


                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                    ' SPOSTAMENTO rows whose Magazzino2 is the chosen warehouse are counted here
                    ' and later added to the stock.
                    STRSQL = "SELECT count(*) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SPOSTAMENTO' and Magazzino2=@magazzino"
                    Dim cmd6 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                    cmd6.Parameters.AddWithValue("@data", DATA)
                    cmd6.Parameters.AddWithValue("@data2", DATA2)
                    cmd6.Parameters.AddWithValue("@merce", rd(0))
                    cmd6.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                    Dim rd6 As MySql.Data.MySqlClient.MySqlDataReader
                    rd6 = cmd6.ExecuteReader()
                    rd6.Read()
                    QUANTITA = rd6(0)
                    rd6.Close()

                    QUANTITA5 = 0

                    If QUANTITA > 0 Then


                        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()


                        STRSQL = "SELECT Quantita FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SPOSTAMENTO' and Magazzino2=@magazzino"
                        Dim cmd35 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                        cmd35.Parameters.AddWithValue("@data", DATA)
                        cmd35.Parameters.AddWithValue("@data2", DATA2)
                        cmd35.Parameters.AddWithValue("@merce", rd(0))
                        cmd35.Parameters.AddWithValue("@magazzino", MAGAZZINO(ComboBox1.SelectedIndex))
                        Dim rd35 As MySql.Data.MySqlClient.MySqlDataReader
                        rd35 = cmd35.ExecuteReader()

                        Dim valore2
                        ' Same row-by-row sum as above, accumulating into QUANTITA5.
                        For i As Integer = 0 To QUANTITA - 1
                            rd35.Read()
                            valore2 = rd35(0)
                            QUANTITA5 = QUANTITA5 + rd35(0)
                        Next

                        rd35.Close()

                    End If

                    ' Net stock for the warehouse; e.g. CARICO 10, incoming SPOSTAMENTO 3, SCARICO
                    ' 4, outgoing SPOSTAMENTO 2 gives 10 + 3 - (4 + 2) = 7.
                    QUANTITA = QUANTITA2 + QUANTITA5 - (QUANTITA3 + QUANTITA4)

                    ' Converts the product value to Integer for the Merce lookups; a value that
                    ' cannot convert goes to the error handler.
                    ID = rd(0)

                    ' With CheckBox17 and CheckBox18 both unticked, Q>0 or Q<1 covers every
                    ' quantity. With only CheckBox17 ticked, a row passes when Q is below
                    ' NumericUpDown1 or below 1 (with 5, Q=3 passes and Q=7 fails). With only
                    ' CheckBox18 ticked, only Q>0 passes. With both ticked, no clause can hold and
                    ' nothing is added.
                    If (QUANTITA > 0 And CheckBox17.Checked = False) Or (QUANTITA < NumericUpDown1.Value And CheckBox17.Checked = True And CheckBox18.Checked = False) Or (QUANTITA < 1 And CheckBox18.Checked = False) Then

                        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                        ' Checks that the product exists in Merce before reading it, so a movement
                        ' whose product has no Merce record adds no row; ID is an Integer, so the
                        ' concatenated text is a plain number.
                        STRSQL = "SELECT count(*) FROM Merce WHERE ID=" & ID
                        Dim cmd8 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                        Dim rd8 As MySql.Data.MySqlClient.MySqlDataReader
                        rd8 = cmd8.ExecuteReader()
                        rd8.Read()
                        Dim numeroM As Integer = rd8(0)
                        rd8.Close()

                        If numeroM > 0 Then

                            If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                            If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()

                            ' SELECT * means the grid mapping below depends on the physical column
                            ' order of the Merce table.
                            STRSQL = "SELECT * FROM Merce WHERE ID=" & ID
                            Dim cmd9 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                            Dim rd9 As MySql.Data.MySqlClient.MySqlDataReader
                            rd9 = cmd9.ExecuteReader()
                            rd9.Read()

                            ' Even after the filter, a quantity of -1 or lower adds no row; e.g.
                            ' -3 is dropped while 0 and -0.5 are kept.
                            If QUANTITA > -1 Then

                                ' Each new row is addressed as the last row of the grid, i.e.
                                ' Rows.Count - 1, right after it is added.
                                DataGridView1.Rows.Add(1)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = rd9(0)
                                ' Column 1 holds the computed net quantity, not a Merce field, and
                                ' it is what the total in Label15 sums.
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = QUANTITA
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = rd9(1)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = rd9(2)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = rd9(3)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = rd9(4)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = rd9(5)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = rd9(6)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = rd9(7)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = rd9(8)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(10).Value = rd9(9)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(11).Value = rd9(10)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(12).Value = rd9(11)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(13).Value = rd9(12)
                                ' Cell 14 joins Merce columns 13 to 16 into one text with no
                                ' separator; cells 2 to 13 map Merce columns 1 to 12 one to one.
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(14).Value = rd9(13) & rd9(14) & rd9(15) & rd9(16)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(15).Value = rd9(17)

                            End If


                            ' rd9 is closed on objConnection3 before the next product, whether or
                            ' not a row was added.
                            rd9.Close()

                        End If


                    End If


                Next

                ' Closing the outer reader frees objConnection, which is closed at the end of the
                ' method.
                rd.Close()

                If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                If objConnection3.State = ConnectionState.Open Then objConnection3.Close()

            End If

        Else

            ' The "Tutti" branch follows the same count-then-read scheme over all warehouses, with
            ' no Magazzino condition in any query.
            STRSQL = "SELECT count(*) FROM (SELECT DISTINCT(Merce) FROM Movimenti WHERE " & DATA3 & " DAta<=@data) as T1"
            Dim cmd3 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection)
            cmd3.Parameters.AddWithValue("@data", DATA)
            cmd3.Parameters.AddWithValue("@data2", DATA2)
            Dim rd3 As MySql.Data.MySqlClient.MySqlDataReader
            rd3 = cmd3.ExecuteReader()
            rd3.Read()
            Dim numero3 As Integer = rd3(0)
            rd3.Close()

            If numero3 > 0 Then

                STRSQL = "SELECT DISTINCT(Merce) FROM Movimenti WHERE " & DATA3 & " DAta<=@data"
                Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection)
                cmd.Parameters.AddWithValue("@data", DATA)
                cmd.Parameters.AddWithValue("@data2", DATA2)
                Dim rd As MySql.Data.MySqlClient.MySqlDataReader
                Dim ID As Integer
                ' Only CARICO and SCARICO totals are kept here; SPOSTAMENTO rows play no part in
                ' this branch's formula.
                Dim QUANTITA, QUANTITA2, QUANTITA3 As Double

                rd = cmd.ExecuteReader()

                ' objConnection2 is opened once before the loop; later in each iteration it is
                ' reopened before the SCARICO count and the Merce lookup, so it is open again when
                ' the next product's CARICO count runs.
                If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                ' As in the warehouse branch, the loop reads exactly numero3 rows without testing
                ' rd.Read().
                For J = 0 To numero3 - 1

                    rd.Read()


                    STRSQL = "SELECT count(*) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='CARICO'"
                    Dim cmd2 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                    cmd2.Parameters.AddWithValue("@data", DATA)
                    cmd2.Parameters.AddWithValue("@data2", DATA2)
                    cmd2.Parameters.AddWithValue("@merce", rd(0))
                    Dim rd2 As MySql.Data.MySqlClient.MySqlDataReader
                    rd2 = cmd2.ExecuteReader()
                    rd2.Read()
                    QUANTITA = rd2(0)
                    rd2.Close()

                    QUANTITA2 = 0

                    If QUANTITA > 0 Then


                        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()


                        ' Run only when the CARICO count is positive, so QUANTITA2 never receives
                        ' the NULL that SUM gives on no rows.
                        STRSQL = "SELECT sum(Quantita) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='CARICO'"
                        Dim cmd32 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                        cmd32.Parameters.AddWithValue("@data", DATA)
                        cmd32.Parameters.AddWithValue("@data2", DATA2)
                        cmd32.Parameters.AddWithValue("@merce", rd(0))
                        Dim rd32 As MySql.Data.MySqlClient.MySqlDataReader
                        rd32 = cmd32.ExecuteReader()
                        rd32.Read()
                        QUANTITA2 = rd32(0)
                        rd32.Close()

                    End If


                    If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                    If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                    STRSQL = "SELECT count(*) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SCARICO'"
                    Dim cmd4 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                    cmd4.Parameters.AddWithValue("@data", DATA)
                    cmd4.Parameters.AddWithValue("@data2", DATA2)
                    cmd4.Parameters.AddWithValue("@merce", rd(0))
                    Dim rd4 As MySql.Data.MySqlClient.MySqlDataReader
                    rd4 = cmd4.ExecuteReader()
                    rd4.Read()
                    QUANTITA = rd4(0)
                    rd4.Close()

                    QUANTITA3 = 0

                    If QUANTITA > 0 Then


                        If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                        If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()


                        STRSQL = "SELECT sum(Quantita) FROM Movimenti WHERE " & DATA3 & " Merce=@merce and DAta<=@data and Tipologia='SCARICO'"
                        Dim cmd33 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                        cmd33.Parameters.AddWithValue("@data", DATA)
                        cmd33.Parameters.AddWithValue("@data2", DATA2)
                        cmd33.Parameters.AddWithValue("@merce", rd(0))
                        Dim rd33 As MySql.Data.MySqlClient.MySqlDataReader
                        rd33 = cmd33.ExecuteReader()
                        rd33.Read()
                        QUANTITA3 = rd33(0)
                        rd33.Close()

                    End If

                    ' Net stock over every warehouse; e.g. CARICO 12 and SCARICO 5 give 7. A
                    ' SPOSTAMENTO would add to one warehouse and subtract from another in the
                    ' other branch's formula, so its absence here leaves that net unchanged.
                    QUANTITA = QUANTITA2 - QUANTITA3

                    ID = rd(0)

                    ' Same checkbox filter as in the warehouse branch, with the same four cases.
                    If (QUANTITA > 0 And CheckBox17.Checked = False) Or (QUANTITA < NumericUpDown1.Value And CheckBox17.Checked = True And CheckBox18.Checked = False) Or (QUANTITA < 1 And CheckBox18.Checked = False) Then

                        If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                        If objConnection2.State = ConnectionState.Closed Then objConnection2.Open()

                        STRSQL = "SELECT count(*) FROM Merce WHERE ID=" & ID
                        Dim cmd8 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection2)
                        Dim rd8 As MySql.Data.MySqlClient.MySqlDataReader
                        rd8 = cmd8.ExecuteReader()
                        rd8.Read()
                        Dim numeroM As Integer = rd8(0)
                        rd8.Close()

                        If numeroM > 0 Then

                            If objConnection3.State = ConnectionState.Open Then objConnection3.Close()
                            If objConnection3.State = ConnectionState.Closed Then objConnection3.Open()

                            STRSQL = "SELECT * FROM Merce WHERE ID=" & ID
                            Dim cmd9 As New MySql.Data.MySqlClient.MySqlCommand(STRSQL, objConnection3)
                            Dim rd9 As MySql.Data.MySqlClient.MySqlDataReader
                            rd9 = cmd9.ExecuteReader()
                            rd9.Read()


                            ' Same lower bound as above: the row is added only for a quantity
                            ' above -1.
                            If QUANTITA > -1 Then


                                DataGridView1.Rows.Add(1)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = rd9(0)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = QUANTITA
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = rd9(1)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = rd9(2)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = rd9(3)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = rd9(4)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = rd9(5)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = rd9(6)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = rd9(7)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = rd9(8)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(10).Value = rd9(9)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(11).Value = rd9(10)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(12).Value = rd9(11)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(13).Value = rd9(12)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(14).Value = rd9(13) & rd9(14) & rd9(15) & rd9(16)
                                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(15).Value = rd9(17)

                            End If

                            rd9.Close()

                        End If

                    End If


                Next

                ' Closes the outer reader; the two helper connections are then closed if open, and
                ' objConnection after the totals.
                rd.Close()

                If objConnection2.State = ConnectionState.Open Then objConnection2.Close()
                If objConnection3.State = ConnectionState.Open Then objConnection3.Close()

            End If

        End If

        ' T3 is an Integer, so each addition of a Double quantity is rounded back to Integer;
        ' fractional quantities therefore do not add up exactly.
        Dim T3 As Integer = 0

        ' Sums column 1 over every row in the grid, including rows that were present before this
        ' call.
        For i = 0 To DataGridView1.Rows.Count - 1
            T3 = T3 + DataGridView1.Rows(i).Cells(1).Value
        Next

        ' More than one row reports the total and the number of rows, exactly one reports the
        ' single total, and an empty grid reports that nothing was found.
        If DataGridView1.Rows.Count > 1 Then
            Label15.Text = T3 & " elementi trovati - Divisi in " & DataGridView1.Rows.Count & " tipologie"
        ElseIf DataGridView1.Rows.Count = 1 Then
            Label15.Text = T3 & " elemento trovato"
        Else
            Label15.Text = "Nessun elemento trovato"
        End If

        ' On success execution falls through to the errore label below; with Err.Number at 0 that
        ' block does nothing.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errore:
        ' A non-zero Err.Number means a statement above failed and jumped here, leaving open
        ' connections and readers as they were.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFileName As String
            LogFileName = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application's startup folder,
            ' creating the file if it is missing, with day/month/year, hour:minute, the error
            ' number, Erl, the form name and the description.
            System.IO.File.AppendAllText(LogFileName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub


End Class
