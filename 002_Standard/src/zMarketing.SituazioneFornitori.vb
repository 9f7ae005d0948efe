' Builds a per-supplier summary of stock loads (CARICO) and unloads (SCARICO) for a date range,
' and handles a few grid and button events on the same form. SituazioneFornitori first clears the
' grid, then PreparaGriglia adds one zeroed row per supplier, and then RiempiGriglia walks every
' movement in range and adds its quantity and value to its supplier's row. Each movement's
' supplier comes from Merce and its prices from Materiale. Both helpers open the two shared
' connections themselves and close them at the end, so they can be called in either order.
Imports MySql.Data.MySqlClient

Partial Public Class zMarketing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox12, TextBox11 and TextBox10 receive the load total, the unload total and their
    ''' difference; CheckBox3 and CheckBox2 choose whether loads and unloads are counted, and
    ''' DateTimePicker3 is the end of the date range.
    ''' </summary>
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker


    ''' <summary>
    ''' Shows zModMerce as a child of Principale and passes it column 1 of the selected
    ''' DataGridView3 row.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModMerce.MdiParent = Principale
        zModMerce.Show()
        zModMerce.TextBox1.Text = DataGridView3(1, DataGridView3.CurrentRow.Index).Value
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        SituazioneFornitori()

    End Sub
    Private Sub SituazioneFornitori()

        ' Clearing first stops a second click from appending another full set of supplier rows.
        DataGridView6.Rows.Clear()
        PreparaGriglia()
        RiempiGriglia()

    End Sub
    ''' <summary>
    ''' The supplier count sizes the grid, and the read loop below runs exactly that many times.
    ''' </summary>
    Private Sub PreparaGriglia()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If

        Dim CMD As MySqlCommand

        Dim SQL As String = "SELECT Count(*) FROM Fornitori"

        CMD = New MySqlCommand(SQL, objConnectionbis)

        Dim MyData As MySqlDataReader
        MyData = CMD.ExecuteReader
        MyData.Read()

        Dim NumeroRighe As Integer = MyData(0)

        MyData.Close()

        If NumeroRighe > 0 Then

            ' Adds all the rows in one call, so row i lines up with the i-th supplier read below.
            DataGridView6.Rows.Add(NumeroRighe)

            SQL = "SELECT * FROM Fornitori"

            Dim CMD40 As New MySqlCommand(SQL, objConnectionbis)

            Dim MyData30 As MySqlDataReader
            MyData30 = CMD40.ExecuteReader

            For i As Integer = 0 To NumeroRighe - 1

                MyData30.Read()

                DataGridView6.Rows(i).Cells(0).Value = MyData30(0)

                ' When field 1 is blank after trailing spaces are trimmed, the name shown is
                ' fields 2 and 3 joined by a space.
                If MyData30(1).ToString.TrimEnd(" ") <> "" Then
                    DataGridView6.Rows(i).Cells(1).Value = MyData30(1)
                Else
                    DataGridView6.Rows(i).Cells(1).Value = MyData30(2) & " " & MyData30(3)
                End If


                ' Columns 2/3 hold load quantity/value, 4/5 unload quantity/value, and 6/7 the net
                ' quantity and net value; all start at zero so RiempiGriglia can add to them.
                DataGridView6.Rows(i).Cells(2).Value = 0
                DataGridView6.Rows(i).Cells(4).Value = 0
                DataGridView6.Rows(i).Cells(6).Value = 0
                DataGridView6.Rows(i).Cells(3).Value = "0,00"
                DataGridView6.Rows(i).Cells(5).Value = "0,00"
                DataGridView6.Rows(i).Cells(7).Value = "0,00"


                ' Cyan marks the load columns and lime the unload columns.
                DataGridView6.Rows(i).Cells(2).Style.BackColor = Color.Cyan
                DataGridView6.Rows(i).Cells(3).Style.BackColor = Color.Cyan

                DataGridView6.Rows(i).Cells(4).Style.BackColor = Color.Lime
                DataGridView6.Rows(i).Cells(5).Style.BackColor = Color.Lime

            Next

            MyData30.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
    End Sub
    Private Sub RiempiGriglia()

        ' Widening by one day on each side lets the strict > and < below still include both chosen
        ' days: picking 10 to 20 searches after 9 and before 21.
        Dim data1 As Date = DateTimePicker4.Value.Date.AddDays(-1)
        Dim data2 As Date = DateTimePicker3.Value.Date.AddDays(1)

        Dim Stringa As String = data1.Month & "/" & data1.Day & "/" & data1.Year
        Dim Stringa2 As String = data2.Month & "/" & data2.Day & "/" & data2.Year

        Stringa = Principale.DataMySql(data1, "D")
        Stringa2 = Principale.DataMySql(data2, "D")

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If

        Dim SQL, AND1, AND2 As String


        ' The two fragments combine into one type filter. Both boxes checked give "AND (
        ' Tipologia='CARICO' OR Tipologia='SCARICO' )". Only CheckBox3 gives "AND (
        ' Tipologia='CARICO' )". Only CheckBox2 gives "AND Tipologia='SCARICO'". Neither adds no
        ' type filter.
        If CheckBox3.Checked = True Then
            AND1 = " AND ( Tipologia='CARICO' "

        Else

            AND1 = ""

        End If

        If CheckBox2.Checked = True Then
            If CheckBox3.Checked = False Then
                AND2 = " AND Tipologia='SCARICO'"
            Else
                AND2 = " OR Tipologia='SCARICO' )"
            End If

        Else
            If CheckBox3.Checked = False Then
                AND2 = ""

            Else
                AND2 = ")"

            End If

        End If

        ' The count is taken first because the read loop below is driven by it, not by Read's
        ' return value.
        SQL = "SELECT Count(*) FROM Movimenti WHERE DATA>@data1 AND DATA<@data2" & AND1 & " " & AND2

        Dim CMD As New MySqlCommand(SQL, objConnection)
        CMD.Parameters.AddWithValue("@data1", Stringa)
        CMD.Parameters.AddWithValue("@data2", Stringa2)

        Dim MyData As MySqlDataReader
        MyData = CMD.ExecuteReader

        MyData.Read()

        Dim numerorecord As Integer = MyData(0)

        MyData.Close()
        SQL = "SELECT Merce,Tipologia,Quantita FROM Movimenti WHERE DATA>@data1 AND DATA<@data2" & AND1 & " " & AND2

        ' This reader stays open on objConnectionbis through the loop, while the per-movement
        ' lookups run on objConnection, since a MySqlClient connection allows only one open reader
        ' at a time.
        Dim CMD20 As New MySqlCommand(SQL, objConnectionbis)
        CMD20.Parameters.AddWithValue("@data1", Stringa)
        CMD20.Parameters.AddWithValue("@data2", Stringa2)
        Dim IDForn As Integer
        Dim MyData20 As MySqlDataReader
        MyData20 = CMD20.ExecuteReader


        Dim Quanti As Integer
        Dim PrezzoVDo As Double
        Dim PrezzoADa As Double
        Dim TipoOper As String = ""
        Dim Progr As Integer
        Dim Tcarico As Double
        Dim Tscarico As Double
        For i As Integer = 0 To numerorecord - 1
            MyData20.Read()
            TipoOper = MyData20(1)
            Quanti = MyData20(2)

            '--------------------------------RECUPERO IDFORNITORE PER OGNI ARTICOLO VENDUTO;
            SQL = "SELECT FornitoreID FROM Merce WHERE ID=@id"
            Dim CMD30 As New MySqlCommand(SQL, objConnection)
            CMD30.Parameters.AddWithValue("@id", MyData20(0))
            Dim MyData30 As MySqlDataReader
            MyData30 = CMD30.ExecuteReader
            MyData30.Read()
            IDForn = MyData30(0)
            MyData30.Close()

            '-------------------------------QUI RECUPERO PREZZI A CARICO E SCARICO
            SQL = "SELECT PrezzoV,PrezzoA FROM Materiale WHERE Merce=@merce"
            Dim CMD40 As New MySqlCommand(SQL, objConnection)
            CMD40.Parameters.AddWithValue("@merce", MyData20(0))
            Dim MyData40 As MySqlDataReader
            MyData40 = CMD40.ExecuteReader
            MyData40.Read()

            ' A missing Materiale row or a null price makes the read throw, and the price then
            ' counts as zero.
            Try
                PrezzoVDo = MyData40(0)

            Catch ex As Exception
                PrezzoVDo = 0
            End Try

            Try
                PrezzoADa = MyData40(1)

            Catch ex As Exception
                PrezzoADa = 0
            End Try

            MyData40.Close()

            ' Searches the grid for the supplier's row; if several rows match, the last one is
            ' used, and if none match, the movement is skipped and left out of the totals.
            Progr = -1
            For j As Integer = 0 To DataGridView6.Rows.Count - 1

                If DataGridView6.Rows(j).Cells(0).Value = IDForn Then

                    Progr = j

                End If

            Next

            If Progr < 0 Then Continue For

            ' Loads raise column 6 and lower column 7, and unloads do the opposite. Example:
            ' loading 10 at PrezzoA 2 gives col2 10, col3 20, col6 10, col7 -20. Unloading 4 at
            ' PrezzoV 5 then gives col4 4, col5 20, col6 6, col7 0.
            If TipoOper = "CARICO" And CheckBox3.Checked = True And IDForn <> "-1" Then
                DataGridView6.Rows(Progr).Cells(2).Value += Quanti
                DataGridView6.Rows(Progr).Cells(3).Value += Quanti * PrezzoADa

                DataGridView6.Rows(Progr).Cells(6).Value += Quanti
                DataGridView6.Rows(Progr).Cells(7).Value -= Quanti * PrezzoADa

                Tcarico += Quanti * PrezzoADa

            End If

            If TipoOper = "SCARICO" And CheckBox2.Checked = True And IDForn <> "-1" Then
                DataGridView6.Rows(Progr).Cells(4).Value += Quanti
                DataGridView6.Rows(Progr).Cells(5).Value += Quanti * PrezzoVDo
                DataGridView6.Rows(Progr).Cells(6).Value -= Quanti
                DataGridView6.Rows(Progr).Cells(7).Value += Quanti * PrezzoVDo

                Tscarico += Quanti * PrezzoVDo

            End If

            ' Negative net values are shown in red, and zero or positive ones in green; this is
            ' recomputed after each movement for that supplier's row.
            If DataGridView6.Rows(Progr).Cells(6).Value < 0 Then
                DataGridView6.Rows(Progr).Cells(6).Style.ForeColor = Color.Red
            Else
                DataGridView6.Rows(Progr).Cells(6).Style.ForeColor = Color.Green
            End If
            If DataGridView6.Rows(Progr).Cells(7).Value < 0 Then
                DataGridView6.Rows(Progr).Cells(7).Style.ForeColor = Color.Red
            Else
                DataGridView6.Rows(Progr).Cells(7).Style.ForeColor = Color.Green
            End If
        Next

        MyData20.Close()

        TextBox12.Text = Tcarico
        TextBox11.Text = Tscarico
        TextBox10.Text = Tscarico - Tcarico
        ' A difference of exactly zero is shown in red, the same as a loss.
        If Tscarico - Tcarico > 0 Then
            TextBox10.ForeColor = Color.Green
        Else
            TextBox10.ForeColor = Color.Red
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' Double-clicking a row copies its columns 1 and 2 into the two combo boxes as their selected
    ''' items.
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick

        ComboBox1.SelectedItem = DataGridView2(1, DataGridView2.CurrentRow.Index).Value
        ComboBox2.SelectedItem = DataGridView2(2, DataGridView2.CurrentRow.Index).Value

    End Sub


End Class
