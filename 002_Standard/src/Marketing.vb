' Builds two statistics grids from a Jet database, using one OleDb connection that the whole form
' shares. SituazioneMerce4 groups Table20 rows by CampoA10, optionally limited to the CampoA11
' value chosen in ComboBox1, and fills DataGridView5 with quantity and weighted amount sums for
' each group. SituazioneMerce5 runs whenever a ComboBox2 item is selected. It lists the Table20
' rows that match the model and radio-button filters, queries Movimenti or StatCli for incoming
' and outgoing totals of each row, and fills DataGridView3 and four total boxes. When CheckBox1 is
' ticked, CalcolaGiacenza supplies each item's stock for the chosen date range. Both refresh
' routines open the connection if it is closed and leave it open, and they confirm with a message
' only when Aperto equals 1.
Imports System.Data.OleDb
Partial Public Class Marketing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The database path is read from TextBox5 of Principale when this form is constructed, so a
    ''' later change to that box does not affect this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Indexed by warehouse ID (the CampoN2 value), not by position; SituazioneMerce5 fills it and
    ''' reads it back when it writes the warehouse column.
    ''' </summary>
    Dim NomeMagazzino() As String
    ''' <summary>
    ''' Both refresh routines compare this with 1 at their end, and only on a match do they show the
    ''' confirmation message.
    ''' </summary>
    Dim Aperto As String

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton


    ''' <summary>
    ''' Fills DataGridView5 with one row per distinct CampoA10 value, optionally restricted to the
    ''' CampoA11 value chosen in ComboBox1.
    ''' </summary>
    Private Sub SituazioneMerce4()
        'situazione VINTI
        Dim CommandCountMerce As OleDbCommand
        Dim CommandSportelli As OleDbCommand
        Dim ReaderContaSportelli As OleDbDataReader
        Dim ReaderSportelli As OleDbDataReader
        Dim NumeroMerci As Integer
        Dim ContaRighe As Integer
        Dim NumeroSportelli As Integer
        Dim Sportello As String
        Dim SommaTotale As Integer
        Dim SommaImporto As Double
        Dim SommaImportoPeriodo As Double

        SommaTotale = 0
        SommaImporto = 0
        SommaImportoPeriodo = 0


        ' The grid is cleared first, so the row index ContaRighe can start again at 0 and match
        ' the grid's row numbers.
        DataGridView5.Rows.Clear()

        ' The connection is opened only when needed and is not closed at the end, so the next
        ' refresh reuses it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ContaRighe = 0

        'inizio statistica vinti

        Dim StringaSQL As String

        StringaSQL = "SELECT Count(*) FROM Table20"
        CommandCountMerce = New OleDbCommand(StringaSQL, objConnection)
        ReaderContaSportelli = CommandCountMerce.ExecuteReader()
        ReaderContaSportelli.Read()
        NumeroMerci = ReaderContaSportelli(0)
        ReaderContaSportelli.Close()


        ' If Table20 has no CampoA11 value at all, the whole block below is skipped and the grid
        ' stays empty.
        StringaSQL = "SELECT Count(*) FROM (SELECT Distinct(CampoA11) FROM Table20)"
        CommandSportelli = New OleDbCommand(StringaSQL, objConnection)
        ReaderSportelli = CommandSportelli.ExecuteReader()
        ReaderSportelli.Read()
        NumeroSportelli = ReaderSportelli(0)
        ReaderSportelli.Close()

        If NumeroSportelli > 0 Then
            Sportello = ComboBox1.Text

            ' The literal *Tutti* in ComboBox1 means no filter on CampoA11; any other text is
            ' quoted, with single quotes doubled so that they stay inside the SQL literal.
            If Sportello = "*Tutti*" Then
                StringaSQL = "SELECT Count(*) FROM (SELECT Distinct(CampoA10) FROM Table20)"
            Else
                StringaSQL = "SELECT Count(*) FROM (SELECT Distinct(CampoA10) FROM Table20 WHERE CampoA11='" & Sportello.Replace("'", "''") & "')"
            End If

            Dim oCommMerci As New OleDbCommand(StringaSQL, objConnection)
            Dim oReaderMerci As OleDbDataReader
            oReaderMerci = oCommMerci.ExecuteReader
            oReaderMerci.Read()
            ' This filtered count of groups sets how many times the loop below reads the group
            ' list.
            NumeroMerci = oReaderMerci(0)
            oReaderMerci.Close()


            If NumeroMerci > 0 Then

                If Sportello = "*Tutti*" Then
                    StringaSQL = "SELECT CampoA10 FROM (SELECT Distinct(CampoA10) FROM Table20 ORDER BY CampoA10)"
                Else
                    StringaSQL = "SELECT CampoA10 FROM (SELECT Distinct(CampoA10) FROM Table20 WHERE CampoA11='" & Sportello.Replace("'", "''") & "') ORDER BY CampoA10"
                End If

                Dim CommandMerce As New OleDbCommand(StringaSQL, objConnection)
                Dim ReaderMerce As OleDbDataReader
                ReaderMerce = CommandMerce.ExecuteReader()


                ' The loop reads exactly NumeroMerci rows without checking what Read returns, so
                ' it relies on the count query above and the list query returning the same number
                ' of groups.
                For i As Integer = 0 To NumeroMerci - 1
                    ReaderMerce.Read()

                    'somma vinti
                    Dim SumVintiOPP As OleDbCommand
                    Dim SumVintiOPPReader As OleDbDataReader

                    If Sportello = "*Tutti*" Then
                        ' The three sums per group are amount V1 weighted by quantity N1, amount
                        ' V2 weighted by N1, and plain quantity N1. Example: two rows with V1=10,
                        ' V2=14, N1=3 and V1=5, V2=6, N1=2 give 40, 54 and 5.
                        StringaSQL = "SELECT SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1),SUM(CampoN1) FROM Table20 WHERE CampoA10='" & ReaderMerce(0).ToString.Replace("'", "''") & "'"

                    Else
                        StringaSQL = "SELECT SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1),SUM(CampoN1) FROM Table20 WHERE CampoA11='" & Sportello.Replace("'", "''") & "' AND CampoA10='" & ReaderMerce(0).ToString.Replace("'", "''") & "'"

                    End If

                    SumVintiOPP = New OleDbCommand(StringaSQL, objConnection)
                    SumVintiOPPReader = SumVintiOPP.ExecuteReader
                    SumVintiOPPReader.Read()

                    DataGridView5.Rows.Add(1)
                    DataGridView5(0, ContaRighe).Value = ContaRighe

                    ' The group column shows the filter text itself, so under no filter every row
                    ' reads *Tutti*; a blank value is shown as Indefinito.
                    DataGridView5(1, ContaRighe).Value = Sportello
                    If DataGridView5(1, ContaRighe).Value.ToString.TrimEnd(" ") = "" Then
                        DataGridView5(1, ContaRighe).Value = "Indefinito"
                    End If

                    DataGridView5(2, ContaRighe).Value = ReaderMerce(0).ToString
                    If DataGridView5(2, ContaRighe).Value.ToString.TrimEnd(" ") = "" Then
                        DataGridView5(2, ContaRighe).Value = "Indefinita"
                    End If

                    ' SUM over rows that are all Null yields Null, so Math.Round throws and the
                    ' cell falls back to 0.
                    Try
                        DataGridView5(3, ContaRighe).Value = Math.Round(SumVintiOPPReader(2), 2)
                    Catch ex As Exception
                        DataGridView5(3, ContaRighe).Value = 0
                    End Try

                    SommaTotale += DataGridView5(3, ContaRighe).Value

                    Try
                        DataGridView5(4, ContaRighe).Value = Math.Round(SumVintiOPPReader(0), 2)
                        'verifico se ha i centesimi altrimenti li aggiungo
                        If DataGridView5(4, ContaRighe).Value.ToString.Contains(",") Then
                            If DataGridView5(4, ContaRighe).Value.ToString.Chars(DataGridView5(4, ContaRighe).Value.ToString.Length - 2) = "," Then
                                DataGridView5(4, ContaRighe).Value &= "0"
                            End If

                        Else
                            DataGridView5(4, ContaRighe).Value &= ",00"

                        End If
                        SommaImportoPeriodo += DataGridView5(4, ContaRighe).Value
                    Catch ex As Exception
                        DataGridView5(4, ContaRighe).Value = 0
                    End Try

                    Try
                        ' This column is the weighted V2 sum minus the weighted V1 sum; with the
                        ' example above it gives 54 minus 40, shown as 14,00.
                        DataGridView5(5, ContaRighe).Value = Math.Round(SumVintiOPPReader(1) - SumVintiOPPReader(0), 2)

                        'verifico se ha i centesimi altrimenti li aggiungo
                        If DataGridView5(5, ContaRighe).Value.ToString.Contains(",") Then


                            If DataGridView5(5, ContaRighe).Value.ToString.Chars(DataGridView5(5, ContaRighe).Value.ToString.Length - 2) = "," Then

                                DataGridView5(5, ContaRighe).Value &= "0"

                            End If

                        Else
                            DataGridView5(5, ContaRighe).Value &= ",00"

                        End If

                        SommaImporto += DataGridView5(5, ContaRighe).Value
                    Catch ex As Exception
                        DataGridView5(5, ContaRighe).Value = 0

                    End Try

                    ContaRighe += 1

                    ' The per-group reader is closed on each pass so that the next group can run
                    ' its own sum query on the same connection.
                    SumVintiOPPReader.Close()

                Next
                ReaderMerce.Close()

            End If

        End If
        If Aperto = 1 Then
            MsgBox("Statistica aggiornata!", MsgBoxStyle.Information)
        End If

    End Sub


    ''' <summary>
    ''' Marking every key press as handled blocks typing, so ComboBox2 changes only by picking an
    ''' item, and that selection triggers the refresh below.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        SituazioneMerce5()
    End Sub

    ''' <summary>
    ''' Fills DataGridView3 with the Table20 rows that match the model and category filters, and for
    ''' each row adds incoming and outgoing quantities and amounts.
    ''' </summary>
    Private Sub SituazioneMerce5()
        'nuova
        Dim CommandCountMerce As OleDbCommand
        Dim ReaderContaMerce As OleDbDataReader
        Dim ContaRighe As Integer
        Dim NumeroMerci As Integer
        Dim SommaImporto As Double
        Dim SommaNetto As Double
        Dim SommaPezzi As Integer
        Dim SottraiAvocadoBlu As Integer


        Dim FiltroLibero As String

        Dim FiltroMerci As String
        Dim FiltroLiberi As String

        SommaImporto = 0
        SommaPezzi = 0
        SommaNetto = 0
        SottraiAvocadoBlu = 0


        ' The totals are reset up front so that they read zero when no row matches and the filling
        ' block is skipped.
        TextBox4.Text = "0"
        TextBox5.Text = "€ 0"
        TextBox6.Text = "€ 0"
        TextBox13.Text = "0"

        FiltroLiberi = "1"


        ' RadioButton5 means no category filter; the literal 1 is true in Jet SQL. RadioButton3
        ' selects Sole, and otherwise only Vista is kept, each in both spellings.
        If RadioButton5.Checked Then
            FiltroLiberi = "1"

        ElseIf RadioButton3.Checked Then
            FiltroLiberi = " (CampoA10='Sole' or campoA10='SOLE') "

        Else
            FiltroLiberi = " (CampoA10='Vista' or campoA10='VISTA') "

        End If

        FiltroMerci = " CAMPOA6='" & ComboBox2.Text.Replace("'", "''") & "'"




        ' An empty model choice becomes the always-true filter 1; its exact text with spaces is
        ' tested again below to decide whether the model column also shows the CampoA6 value.
        If ComboBox2.Text = "" Then
            FiltroMerci = " 1 "
            DataGridView3.Columns(2).HeaderText = "Modello (Linea)"

        Else
            FiltroMerci = " CAMPOA6='" & ComboBox2.Text.Replace("'", "''") & "'"
            DataGridView3.Columns(2).HeaderText = "Modello"

        End If


        DataGridView3.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ContaRighe = 0


        'inizio statistica vinti
        Dim StringaSQL As String

        StringaSQL = "SELECT Count(*) FROM Table20"
        CommandCountMerce = New OleDbCommand(StringaSQL, objConnection)
        ReaderContaMerce = CommandCountMerce.ExecuteReader()
        ReaderContaMerce.Read()
        NumeroMerci = ReaderContaMerce(0)
        ReaderContaMerce.Close()


        'carico e/o scarico in tutti i magazzini
        Dim NumeroMagazzini As Integer
        Dim CommandCount As OleDbCommand
        Dim ReaderCount As OleDbDataReader

        If NumeroMerci > 0 Then

            ' The number of distinct warehouses decides whether the warehouse column is shown at
            ' all; with one warehouse or none, the names are not reloaded.
            StringaSQL = "SELECT Count(*) FROM (SELECT Distinct CampoN2 FROM Table20)"


            CommandCount = New OleDbCommand(StringaSQL, objConnection)
            ReaderCount = CommandCount.ExecuteReader()


            ReaderCount.Read()
            NumeroMagazzini = ReaderCount(0)
            ReaderCount.Close()

            If NumeroMagazzini > 1 Then


                ' The array is first sized by the warehouse count and then grown with Preserve up
                ' to the largest ID found. For example, IDs 2 and 7 give an array first sized to
                ' index 2 and then grown to index 7.
                ReDim NomeMagazzino(NumeroMagazzini)
                StringaSQL = "SELECT CampoN2 FROM (SELECT Distinct CampoN2 FROM Table20)"

                Dim Comm As OleDbCommand
                Dim ReaderComm As OleDbDataReader
                Comm = New OleDbCommand(StringaSQL, objConnection)
                ReaderComm = Comm.ExecuteReader

                Dim CommandName As OleDbCommand
                Dim ReaderName As OleDbDataReader

                For i As Integer = 1 To NumeroMagazzini
                    ReaderComm.Read()
                    Dim IdMagazzino As Integer = ReaderComm(0)
                    If NomeMagazzino Is Nothing OrElse NomeMagazzino.Length <= IdMagazzino Then
                        ReDim Preserve NomeMagazzino(IdMagazzino)
                    End If
                    StringaSQL = "SELECT NOME FROM Magazzino WHERE ID=" & ReaderComm(0)
                    CommandName = New OleDbCommand(StringaSQL, objConnection)
                    ReaderName = CommandName.ExecuteReader()
                    ReaderName.Read()
                    ' If Magazzino has no row for the ID, reading the value throws and the name
                    ' becomes Sconosciuto.
                    Try
                        NomeMagazzino(IdMagazzino) = ReaderName(0)
                    Catch ex As Exception
                        NomeMagazzino(IdMagazzino) = "Sconosciuto"
                    End Try

                    ReaderName.Close()
                Next
                ReaderComm.Close()

                DataGridView3.Columns(5).Visible = True
                DataGridView3.Columns(5).Visible = True

            Else

                DataGridView3.Columns(5).Visible = False

            End If
        Else

            DataGridView3.Columns(5).Visible = False


        End If

        FiltroLibero = "Carico"

        If RadioButton2.Checked Then
            FiltroLibero = "Scarico"
        End If


        Dim CommandMerce As OleDbCommand
        Dim ReaderMerce As OleDbDataReader

        ' With no filters this reads WHERE 1 AND 1, which counts every row; the count must match
        ' the rows that the following SELECT returns, because the loop reads exactly that many.
        StringaSQL = "SELECT Count(*) FROM Table20 WHERE " & FiltroMerci & " AND " & FiltroLiberi & ""

        CommandMerce = New OleDbCommand(StringaSQL, objConnection)
        ReaderMerce = CommandMerce.ExecuteReader()
        ReaderMerce.Read()
        NumeroMerci = ReaderMerce(0)
        ReaderMerce.Close()

        If NumeroMerci > 0 Then

            ' The column order matters: index 0 is the item ID used in the movement queries, 3 is
            ' the stock, 4 and 5 are the amounts, 6 is the warehouse ID, and 8 is the model.
            StringaSQL = "SELECT CODICE,CampoA1,CampoA3,CampoN1,CampoV1,CampoV2,CampoN2,CampoA10,CampoA6 FROM Table20 WHERE " & FiltroMerci & " AND " & FiltroLiberi & " ORDER BY CampoA6"


            Dim oCommand As New OleDbCommand(StringaSQL, objConnection)
            Dim oReader As OleDbDataReader
            oReader = oCommand.ExecuteReader
            Dim CommCarico As OleDbCommand
            Dim ReaderCarico As OleDbDataReader
            Dim CaricoTotale As Integer
            Dim CommScarico As OleDbCommand
            Dim ReaderScarico As OleDbDataReader
            Dim ScaricoTotale As Integer


            For i As Integer = 0 To NumeroMerci - 1
                oReader.Read()

                If CheckBox1.Checked Then
                    ' The invariant culture and the escaped slashes give Jet a month-first date,
                    ' whatever the local culture; day 5 of month 3 is written 03/05 before the
                    ' year. Both ends of the range are inclusive.
                    StringaSQL = "SELECT SUM(Quantita) FROM Movimenti WHERE Merce=" & oReader(0) & " AND Tipologia='CARICO' AND (Data>=#" & DateTimePicker1.Value.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "# AND DATA<=#" & DateTimePicker2.Value.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#)"
                Else
                    StringaSQL = "SELECT SUM(Quantita) FROM Movimenti WHERE Merce=" & oReader(0) & " AND Tipologia='CARICO'"
                End If

                CommCarico = New OleDbCommand(StringaSQL, objConnection)
                ReaderCarico = CommCarico.ExecuteReader()
                ReaderCarico.Read()
                ' SUM returns Null when no movement matches, and the failed conversion to Integer
                ' is turned into 0.
                Try
                    CaricoTotale = ReaderCarico(0)
                Catch ex As Exception
                    CaricoTotale = 0
                End Try

                ReaderCarico.Close()

                ' The outgoing quantity comes from StatCli when RadioButton1 is checked and from
                ' SCARICO movements when RadioButton2 is checked. If neither is checked,
                ' StringaSQL still holds the incoming query run above, so column 6 repeats the
                ' incoming total.
                If RadioButton1.Checked Then
                    If CheckBox1.Checked Then
                        StringaSQL = "SELECT SUM(Qta) FROM StatCli WHERE IDMerce=" & oReader(0) & " AND (Data>=#" & DateTimePicker1.Value.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "# AND DATA<=#" & DateTimePicker2.Value.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#)"

                    Else
                        StringaSQL = "SELECT SUM(Qta) FROM StatCli WHERE IDMerce=" & oReader(0) & ""

                    End If
                End If

                If RadioButton2.Checked Then
                    If CheckBox1.Checked Then
                        StringaSQL = "SELECT SUM(Quantita) FROM Movimenti WHERE Merce=" & oReader(0) & " AND Tipologia='SCARICO' AND (Data>=#" & DateTimePicker1.Value.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "# AND DATA<=#" & DateTimePicker2.Value.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#)"
                    Else
                        StringaSQL = "SELECT SUM(Quantita) FROM Movimenti WHERE Merce=" & oReader(0) & " AND Tipologia='SCARICO'"

                    End If
                End If
                CommScarico = New OleDbCommand(StringaSQL, objConnection)
                ReaderScarico = CommScarico.ExecuteReader()
                ReaderScarico.Read()
                Try
                    ScaricoTotale = ReaderScarico(0)
                Catch ex As Exception
                    ScaricoTotale = 0
                End Try

                ReaderScarico.Close()

                DataGridView3.Rows.Add(1)

                ' Row index i matches the grid row because the grid was cleared earlier and
                ' exactly one row is added per pass.
                DataGridView3(0, i).Value = oReader(0)
                DataGridView3(1, i).Value = oReader(1)

                ' Without a model filter, the model column adds the model in parentheses, for
                ' example A3value (A6value), or (Indefinita) when the model is blank.
                If FiltroMerci = " 1 " Then

                    If oReader(8).ToString.TrimEnd(" ") = "" Then
                        DataGridView3(2, i).Value = oReader(2) & " (Indefinita)"
                    Else
                        DataGridView3(2, i).Value = oReader(2) & " (" & oReader(8) & ")"
                    End If
                Else
                    DataGridView3(2, i).Value = oReader(2)
                End If

                DataGridView3(3, i).Value = CaricoTotale

                ' With the date range active, stock is recomputed from movements by
                ' CalcolaGiacenza; otherwise the stored CampoN1 quantity is shown.
                If CheckBox1.Checked Then
                    DataGridView3(4, i).Value = CalcolaGiacenza(DataGridView3(0, i).Value)
                Else
                    DataGridView3(4, i).Value = oReader(3)
                End If


                ' The pieces total adds up the stock column, not the incoming column.
                SommaPezzi += DataGridView3(4, i).Value

                Try
                    ' The warehouse ID indexes the name array directly. If the array was never
                    ' filled or is too short, the exception leaves the raw ID in the cell.
                    DataGridView3(5, i).Value = NomeMagazzino(oReader(6))
                Catch ex As Exception
                    DataGridView3(5, i).Value = oReader(6)
                End Try
                DataGridView3(6, i).Value = ScaricoTotale
                SottraiAvocadoBlu += DataGridView3(6, i).Value

                ' The percentage is outgoing over incoming, rounded half away from zero; for
                ' example, 30 out of 120 gives 25 %.
                DataGridView3(7, i).Value = Math.Round(ScaricoTotale / CaricoTotale * 100, 2, MidpointRounding.AwayFromZero) & " %"

                DataGridView3(8, i).Value = oReader(4)

                SommaImporto += oReader(4)

                DataGridView3(9, i).Value = oReader(5)

                SommaNetto += oReader(5)

            Next
            oReader.Close()

            ' The four totals are written only after every row has been added, so they cover
            ' exactly the rows shown in the grid.
            TextBox4.Text = SommaPezzi
            TextBox5.Text = "€ " & SommaImporto
            TextBox6.Text = "€ " & SommaNetto
            TextBox13.Text = SottraiAvocadoBlu

        End If

        If Aperto = 1 Then
            MsgBox("Statistica aggiornata!", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Returns the net stock movement of one item within the DateTimePicker range, or 0 when both
    ''' TextBox1 and TextBox2 are empty or the item is missing from Merce.
    ''' </summary>
    Function CalcolaGiacenza(IDMerce As Integer)
        Dim Commands As OleDbCommand
        Dim ReaderCount As OleDbDataReader
        Dim DataInizio As String
        Dim DataFine As String
        Dim Query As String

        ' The range is used only when at least one of TextBox1 and TextBox2 holds text, but the
        ' dates themselves come from the two pickers.
        If TextBox1.Text = "" And TextBox2.Text = "" Then

        Else
            'DATA INIZIO
            DataInizio = DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year
            'DATA FINE
            DataFine = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year

            Query = "SELECT count(*) FROM Merce WHERE ID=" & IDMerce & ""


            Commands = New OleDbCommand(Query, objConnection)
            ReaderCount = Commands.ExecuteReader

            Dim Conta As Integer

            ReaderCount.Read()
            Conta = ReaderCount(0)
            ReaderCount.Close()

            If Conta < 1 Then
                Return 0
            End If

            ' Counting before summing avoids reading a Null SUM when no movement matches, so
            ' Carico stays 0 in that case.
            Query = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMerce & " and data>=#" & DataInizio & "# and Data<=#" & DataFine & "# and Tipologia='CARICO'"
            Commands = New OleDbCommand(Query, objConnection)
            ReaderCount = Commands.ExecuteReader()

            ReaderCount.Read()
            Conta = ReaderCount(0)
            ReaderCount.Close()

            Dim Carico As Integer
            Carico = 0

            If Conta > 0 Then
                Query = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMerce & " and data>=#" & DataInizio & "# and DAta<=#" & DataFine & "# and Tipologia='CARICO'"
                Commands = New OleDbCommand(Query, objConnection)
                ReaderCount = Commands.ExecuteReader()

                ReaderCount.Read()
                Carico = ReaderCount(0)
                ReaderCount.Close()

            End If


            Query = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMerce & " and data>=#" & DataInizio & "# and DAta<=#" & DataFine & "# and Tipologia='SCARICO'"
            Commands = New OleDbCommand(Query, objConnection)
            ReaderCount = Commands.ExecuteReader()
            ReaderCount.Read()
            Conta = ReaderCount(0)
            ReaderCount.Close()

            Dim Scarico As Integer
            Scarico = 0

            If Conta > 0 Then
                Query = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & IDMerce & " and data>=#" & DataInizio & "# and DAta<=#" & DataFine & "# and Tipologia='SCARICO'"
                Commands = New OleDbCommand(Query, objConnection)
                ReaderCount = Commands.ExecuteReader()

                ReaderCount.Read()
                Scarico = ReaderCount(0)
                ReaderCount.Close()
            End If

            ' The result is incoming minus outgoing within the range; for example, loads of 50 and
            ' 20 with one unload of 30 return 40, and the result can be negative.
            Return (Carico - Scarico)
        End If

        Return 0
    End Function

End Class
