' Builds a per-supplier report of goods movements within a user-picked date range. The button
' first rebuilds one grid row per supplier with zeroed counters. It then walks each matching
' movement, maps its goods item to a supplier and prices, and adds quantities and values to that
' row and to overall totals. Both steps share one OleDb connection, opening it if closed and
' closing it when done.
Imports System.Data.OleDb

Public Class StatisticheMerce

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so later edits to that box don't reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub StatisticheMerce_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Order matters: RiempiGriglia finds rows by the supplier key in column 0 and adds onto the
    ''' zeros PreparaGriglia writes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        DataGridView1.Rows.Clear()

        PreparaGriglia()

        RiempiGriglia()

    End Sub

    ''' <summary>
    ''' Column 0 holds the supplier key and column 1 a name. Columns 2, 4 and 6 are quantities
    ''' starting at 0, and columns 3, 5 and 7 are amounts starting at "0,00". With no suppliers the
    ''' grid stays empty.
    ''' </summary>
    Private Sub PreparaGriglia()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'CONTO I FORNITORI NEL DATABASE
        Dim selForn As Object = "SELECT Count(*) FROM Fornitori"
        Dim comm As New OleDbCommand(selForn, objConnection)
        Dim reader As OleDbDataReader = comm.ExecuteReader()
        reader.Read()
        Dim NumeroForn As Integer = reader(0)
        reader.Close()

        ' The count sizes the grid, and the loop reads exactly that many supplier records, filling
        ' rows by index.
        If NumeroForn > 0 Then

            'AGGIUNGERE LE RIGHE DELLA GRIGLIA SECONDO UNA VARIABILE CHE CONTIENENE IL NUMERO DEI FORNITORI
            DataGridView1.Rows.Add(NumeroForn)

            'SELEZIONO I FORNITORI DAL DATABASE
            selForn = "SELECT * FROM Fornitori"
            Dim comFor As New OleDbCommand(selForn, objConnection)
            Dim readerFor As OleDbDataReader = comFor.ExecuteReader()
            Dim i As Integer
            For i = 0 To (NumeroForn - 1)
                readerFor.Read()
                DataGridView1.Rows(i).Cells(0).Value = readerFor(0)
                ' A second field that is blank or only trailing spaces is replaced by the third
                ' and fourth fields joined with a space.
                If readerFor(1).ToString.TrimEnd(" ") <> "" Then
                    DataGridView1.Rows(i).Cells(1).Value = readerFor(1)
                Else
                    DataGridView1.Rows(i).Cells(1).Value = readerFor(2) & " " & readerFor(3)
                End If
                DataGridView1.Rows(i).Cells(2).Value = 0
                DataGridView1.Rows(i).Cells(4).Value = 0
                DataGridView1.Rows(i).Cells(6).Value = 0
                DataGridView1.Rows(i).Cells(3).Value = "0,00"
                DataGridView1.Rows(i).Cells(5).Value = "0,00"
                DataGridView1.Rows(i).Cells(7).Value = "0,00"
                DataGridView1.Rows(i).Cells(2).Style.BackColor = Color.Cyan
                DataGridView1.Rows(i).Cells(3).Style.BackColor = Color.Cyan
                DataGridView1.Rows(i).Cells(4).Style.BackColor = Color.Lime
                DataGridView1.Rows(i).Cells(5).Style.BackColor = Color.Lime
            Next
            readerFor.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub RiempiGriglia()

        ' Widening each end by a day lets the strict > and < below include both picked days:
        ' picking the 5th to the 7th gives bounds of the 4th and 8th.
        Dim DaData As Date = DateTimePicker1.Value.Date.AddDays(-1)
        Dim ADataTmp As Date = DateTimePicker2.Value.Date.AddDays(1)


        ' Jet reads #...# literals as month/day/year; AData holds the start bound and DData the
        ' end bound.
        Dim AData As String = DaData.Month & "/" & DaData.Day & "/" & DaData.Year
        Dim DData As String = ADataTmp.Month & "/" & ADataTmp.Day & "/" & ADataTmp.Year
        Dim ArtMerce As String = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'CONTROLLO SE MOSTRARE I CARICHI O MENO
        Dim cond1 As String
        Dim cond2 As String

        ' Both boxes give " AND ( Tipologia='CARICO' OR Tipologia='SCARICO' )" and only the second
        ' gives " AND Tipologia='SCARICO'". With neither there is no filter, and nothing is
        ' accumulated below.
        If CheckBox1.Checked = True Then
            cond1 = " AND ( Tipologia='CARICO' "
        Else
            cond1 = ""
        End If

        If CheckBox2.Checked = True Then
            If CheckBox1.Checked = False Then
                cond2 = " AND Tipologia='SCARICO'"
            Else
                cond2 = " OR Tipologia='SCARICO' )"
            End If
        Else
            If CheckBox1.Checked = False Then
                cond2 = ""
            Else
                cond2 = ")"
            End If
        End If

        ' Same WHERE clause as the data query, so this count bounds the read loop.
        Dim selNum As Object = "SELECT Count(*) FROM Movimenti WHERE DATA>#" & AData & "# AND DATA<#" & DData & "#" & cond1 & " " & cond2
        Dim com As OleDbCommand = New OleDbCommand(selNum, objConnection)
        Dim oleRead2 As OleDbDataReader = com.ExecuteReader()
        oleRead2.Read()
        Dim NumeroMov As Integer = oleRead2(0)
        oleRead2.Close()

        selNum = "SELECT Merce,Tipologia,Quantita FROM Movimenti WHERE DATA>#" & AData & "# AND DATA<#" & DData & "#" & cond1 & " " & cond2
        Dim comm As OleDbCommand = New OleDbCommand(selNum, objConnection)
        Dim oleRead3 As OleDbDataReader = comm.ExecuteReader()
        Dim j As Integer
        Dim FornitoreID As Integer
        Dim PrezzoAcquisto As Double
        Dim PrezzoVendita As Double
        Dim QuantMov As Integer
        Dim IndiceForn As Integer
        Dim Totale1 As Double = 0
        Dim Totale2 As Double = 0

        For j = 0 To NumeroMov - 1
            oleRead3.Read()
            ArtMerce = oleRead3(1)
            QuantMov = oleRead3(2)
            'SELEZIONO IL FORNITORE
            selNum = "SELECT FornitoreID FROM Merce WHERE ID=?"
            Dim comFor As OleDbCommand = New OleDbCommand(selNum, objConnection)
            comFor.Parameters.AddWithValue("?", oleRead3(0))
            Dim oleReadFor As OleDbDataReader = comFor.ExecuteReader()
            ' A goods item with no Merce row gets supplier -1, which matches no grid row.
            If oleReadFor.Read() Then
                FornitoreID = oleReadFor(0)
            Else
                FornitoreID = -1
            End If
            oleReadFor.Close()

            'SELEZIONO I PREZZI DI VENDITA E DI ACQUISTO
            selNum = "SELECT PrezzoV,PrezzoA FROM Materiale WHERE Merce=?"
            Dim comPre As OleDbCommand = New OleDbCommand(selNum, objConnection)
            comPre.Parameters.AddWithValue("?", oleRead3(0))
            Dim oleRead4 As OleDbDataReader = comPre.ExecuteReader()
            ' With no Materiale row or a null price, the read throws and that price becomes 0.
            oleRead4.Read()
            Try
                PrezzoVendita = oleRead4(0)
            Catch ex As Exception
                PrezzoVendita = 0
            End Try
            Try
                PrezzoAcquisto = oleRead4(1)
            Catch ex As Exception
                PrezzoAcquisto = 0
            End Try

            oleRead4.Close()
            Dim i As Integer
            IndiceForn = -1
            ' Keeps the last row whose key equals the supplier; movements without a row are
            ' skipped.
            For i = 0 To (DataGridView1.Rows.Count - 1)
                If DataGridView1.Rows(i).Cells(0).Value = FornitoreID Then IndiceForn = i
            Next
            If IndiceForn = -1 Then Continue For

            'SE LA TIPOLOGIA E' CARICO , CAMBIA ECC... ECC.......
            If ArtMerce = "CARICO" And CheckBox1.Checked = True And FornitoreID <> "-1" Then
                DataGridView1.Rows(IndiceForn).Cells(2).Value += QuantMov
                DataGridView1.Rows(IndiceForn).Cells(3).Value += QuantMov * PrezzoAcquisto
                DataGridView1.Rows(IndiceForn).Cells(6).Value += QuantMov
                DataGridView1.Rows(IndiceForn).Cells(7).Value -= QuantMov * PrezzoAcquisto
                Totale1 += QuantMov * PrezzoAcquisto
            End If

            'SE LA TIPOLOGIA E' SCARICO , CAMBIA ECC... ECC.......
            If ArtMerce = "SCARICO" And CheckBox2.Checked = True And FornitoreID <> "-1" Then
                DataGridView1.Rows(IndiceForn).Cells(4).Value += QuantMov
                DataGridView1.Rows(IndiceForn).Cells(5).Value += QuantMov * PrezzoVendita
                DataGridView1.Rows(IndiceForn).Cells(6).Value -= QuantMov
                DataGridView1.Rows(IndiceForn).Cells(7).Value += QuantMov * PrezzoVendita
                Totale2 += QuantMov * PrezzoVendita
            End If

            ' Net cells turn red below zero and green otherwise, updated for the touched row after
            ' each movement.
            If DataGridView1.Rows(IndiceForn).Cells(6).Value < 0 Then
                DataGridView1.Rows(IndiceForn).Cells(6).Style.ForeColor = Color.Red
            Else
                DataGridView1.Rows(IndiceForn).Cells(6).Style.ForeColor = Color.Green
            End If

            If DataGridView1.Rows(IndiceForn).Cells(7).Value < 0 Then
                DataGridView1.Rows(IndiceForn).Cells(7).Style.ForeColor = Color.Red
            Else
                DataGridView1.Rows(IndiceForn).Cells(7).Style.ForeColor = Color.Green
            End If

        Next

        oleRead3.Close()

        ' A difference of exactly zero shows red, since green needs a positive result.
        TextBox1.Text = Totale1
        TextBox2.Text = Totale2
        TextBox3.Text = Totale2 - Totale1

        If Totale2 - Totale1 > 0 Then
            TextBox3.ForeColor = Color.Green
        Else
            TextBox3.ForeColor = Color.Red
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reassigning raises this event again, but the check then fails, so it doesn't loop.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Dim AData As Date = DateTimePicker1.Value
        If AData.Date > DateTimePicker2.Value.Date Then
            DateTimePicker1.Value = DateTimePicker2.Value
        End If
    End Sub

    ''' <summary>
    ''' Only dates are compared, but the whole value including time is copied.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        Dim ADataTmp As Date = DateTimePicker2.Value
        If ADataTmp.Date < DateTimePicker1.Value.Date Then
            DateTimePicker2.Value = DateTimePicker1.Value
        End If
    End Sub
End Class
