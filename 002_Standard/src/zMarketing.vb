' Builds marketing sales summaries from Table20 of a MySQL database, through one connection shared
' by every routine of the form. When the form is shown it runs several report routines, resets
' both date pickers to January 1 and prepares another grid, and ComboBox1's text picks one
' CampoA11 group or, as "*Tutti*", all of them. SituazioneMerce3 splits rows into equal-width
' CampoV2 bands, SituazioneMerce2 sums each CampoA11/CampoA10 pair through nested readers, and
' SituazioneMerce4 sums each CampoA10 in one grouped query. Each of these fills quantity, CampoV1
' value and CampoV2-minus-CampoV1 margin columns.
Imports System.ServiceModel
Imports MySql.Data.MySqlClient
Imports System.IO.Compression

Partial Public Class zMarketing
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView6 As System.Windows.Forms.DataGridView
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' The connection string is built once, when the form instance is constructed, from the text
    ''' boxes of Principale, so later edits there do not reach this form until a new instance is
    ''' made. Routines open it only when they find it closed.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' riempiCombo runs here in Load, before Shown, and the report routines called in Shown read
    ''' ComboBox1.Text.
    ''' </summary>
    Private Sub zMarketing_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        riempiCombo()

    End Sub

    Private Sub zMarketing_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        SituazioneAnagrafica()

        SituazioneMerce()

        SituazioneMerce3()

        SituazioneMerce4()

        ' The string "01/01/year" is converted implicitly to a date. Day and month are both 1, so
        ' the result is January 1 of the picker's current year under either day-first or
        ' month-first culture.
        DateTimePicker1.Value = "01/01/" & DateTimePicker1.Value.Year

        DateTimePicker4.Value = "01/01/" & DateTimePicker4.Value.Year

        DataGridView6.Rows.Clear()

        PreparaGriglia()

    End Sub

    ''' <summary>
    ''' Fills DataGridView4 with one row per CampoV2 band of Table20, for the group in ComboBox1 or
    ''' for every group. It then writes the total pieces, value and margin to TextBox7, TextBox8 and
    ''' TextBox9.
    ''' </summary>
    Private Sub SituazioneMerce3()

        'Situazione Merce in corsa

        Dim cmd22 As MySqlCommand

        Dim dReader22 As MySqlDataReader

        Dim intContatore As Integer = 0
        Dim intNumeroSegmenti As Integer
        Dim intQSegmenti As Integer

        Dim intquantita As Integer = 0
        Dim dblvendita As Double = 0
        Dim dblacquisto As Double = 0

        Dim strSql

        Dim intNumStPar As Integer
        Dim intNumSottoGruppo As Integer

        Dim intI As Integer

        ' Rows are cleared first because rows are addressed by intContatore starting at 0, which
        ' must match the grid's row index.
        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        ' This row count only gates the band loop below. On an empty table no rows are added, and
        ' the three totals are shown as 0.
        strSql = "SELECT Count(*) FROM Table20"

        Dim cmd20 As New MySqlCommand(strSql, objConnection)
        Dim dReader20 As MySqlDataReader = cmd20.ExecuteReader

        dReader20.Read()

        intNumStPar = CInt(dReader20(0))

        dReader20.Close()

        strSql = "SELECT Count(*) FROM (SELECT Distinct(CampoA11) FROM Table20) as T1"

        Dim cmd21 As New MySqlCommand(strSql, objConnection)
        Dim dReader21 As MySqlDataReader = cmd21.ExecuteReader

        dReader21.Read()

        intNumSottoGruppo = CInt(dReader21(0))

        dReader21.Close()

        Dim dblvenita As Double = 0

        ' Any failure of the MAX query is swallowed, leaving dblvenita at 0, so the bands still
        ' get a width of 1.
        Try

            strSql = "SELECT MAX(CampoV2) FROM Table20"

            Dim cmdMax As New MySqlCommand(strSql, objConnection)
            Dim dReaderMax As MySqlDataReader = cmdMax.ExecuteReader

            dReaderMax.Read()

            ' MAX over an empty table is NULL, so dblvenita stays 0. That gives a band width of
            ' 1.
            If Not IsDBNull(dReaderMax(0)) Then dblvenita = CDbl(dReaderMax(0))

            dReaderMax.Close()

        Catch ex As Exception

        End Try

        Dim x As String
        Dim intIntervalli As Double

        ' Band width is a power of ten taken from the digit count of a tenth of the highest
        ' CampoV2. For 2500, x is "250", three characters, so the width is 10^3/10 = 100. The
        ' comma is stripped, so under a comma-decimal culture fractional digits also count: 999
        ' gives "99,9", reduced to "999", and again a width of 100.
        x = (dblvenita / 10).ToString

        intIntervalli = Math.Pow(10, x.Replace(",", "").Length) / 10

        intQSegmenti = Int(intIntervalli)

        intNumeroSegmenti = intQSegmenti / 9


        If intNumStPar > 0 Then

            Dim strGruppoRif As String = ComboBox1.Text

            ' With a width of 100, a maximum of 2500 exceeds 1000, so there are Int(2500/100) = 25
            ' segments and the loop runs 26 bands, 0 to 25. A maximum of 999 does not exceed 1000,
            ' so 10 is used and 11 bands are built. The last band always reaches the maximum.
            If intIntervalli * 10 < dblvenita Then

                intNumeroSegmenti = Int(dblvenita / intIntervalli)

            Else

                intNumeroSegmenti = 10

            End If

            For intI = 0 To intNumeroSegmenti

                If strGruppoRif = "*Tutti*" Then

                    ' Each band is half-open, CampoV2 >= i*width and < (i+1)*width, so a value on
                    ' a boundary falls in the upper band only.
                    strSql = "SELECT SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1),SUM(CampoN1) FROM Table20 WHERE (CampoV2>=" & (intI * intIntervalli) & " AND CampoV2<" & ((intI + 1) * intIntervalli) & ")"

                Else

                    strSql = "SELECT SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1),SUM(CampoN1) FROM Table20 WHERE CampoA11=@gruppo AND (CampoV2>=" & (intI * intIntervalli) & " AND CampoV2<" & ((intI + 1) * intIntervalli) & ")"

                End If

                cmd22 = New MySqlCommand(strSql, objConnection)
                ' The parameter is added in both branches. The "*Tutti*" query has no @gruppo, so
                ' there it goes unused.
                cmd22.Parameters.AddWithValue("@gruppo", strGruppoRif)
                dReader22 = cmd22.ExecuteReader

                dReader22.Read()

                DataGridView4.Rows.Add(1)

                DataGridView4.Item(0, intContatore).Value = intContatore
                ' The label shows the upper bound as (i+1)*width - 1, for example "0 - 99" for
                ' width 100, while the query's bound is < 100.
                DataGridView4.Item(1, intContatore).Value = (intI * intIntervalli) & " - " & ((intI + 1) * intIntervalli - 1)
                DataGridView4.Item(2, intContatore).Value = strGruppoRif
                If DataGridView4.Item(2, intContatore).Value.ToString.TrimEnd(" ") = "" Then

                    DataGridView4.Item(2, intContatore).Value = "Indefinito"

                End If
                Try

                    ' A band with no rows makes SUM return NULL, so Math.Round fails and the Catch
                    ' writes 0. This keeps empty bands as rows instead of skipping them.
                    DataGridView4.Item(3, intContatore).Value = Math.Round(dReader22(2), 2)

                Catch ex As Exception

                    DataGridView4.Item(3, intContatore).Value = 0

                End Try

                intquantita += DataGridView4.Item(3, intContatore).Value

                Try

                    ' The rounded value becomes text in the cell. A value with no comma gets ",00"
                    ' appended, so 12 becomes "12,00". The text is converted back to Double when
                    ' added to dblvendita.
                    DataGridView4.Item(4, intContatore).Value = Math.Round(dReader22(0), 2)

                    If DataGridView4.Item(4, intContatore).Value.ToString.Contains(",") Then

                        'prezzo che contiene la virgola

                        If DataGridView4.Item(4, intContatore).Value.ToString(DataGridView4.Item(4, intContatore).Value.ToString.Length - 2) = "," Then

                            'da aggiungere "0"
                            DataGridView4.Item(4, intContatore).Value &= "0"
                        End If

                    Else

                        'aggiungere tutto
                        DataGridView4.Item(4, intContatore).Value &= ",00"

                    End If

                    dblvendita += DataGridView4.Item(4, intContatore).Value

                Catch ex As Exception

                    ' Reached for an empty band, whose NULL sum cannot be rounded. Since the Catch
                    ' skips the addition, dblvendita is unchanged.
                    DataGridView4.Item(4, intContatore).Value = "0,00"

                End Try

                Try

                    ' The margin column is SUM(CampoV2*CampoN1) minus SUM(CampoV1*CampoN1),
                    ' formatted with the same comma rules as the value column.
                    DataGridView4.Item(5, intContatore).Value = Math.Round(dReader22(1) - dReader22(0), 2)

                    If DataGridView4.Item(5, intContatore).Value.ToString.Contains(",") Then

                        'prezzo che contiene la virgola

                        If DataGridView4.Item(5, intContatore).Value.ToString(DataGridView4.Item(5, intContatore).Value.ToString.Length - 2) = "," Then

                            'da aggiungere "0"
                            DataGridView4.Item(5, intContatore).Value &= "0"
                        End If

                    Else

                        'aggiungere tutto
                        DataGridView4.Item(5, intContatore).Value &= ",00"

                    End If

                    dblacquisto += DataGridView4.Item(5, intContatore).Value

                Catch ex As Exception

                    DataGridView4.Item(5, intContatore).Value = "0,00"

                End Try

                intContatore += 1

                ' The band's reader is closed before the next iteration, because the next command
                ' runs on the same connection.
                dReader22.Close()

            Next

        End If

        TextBox7.Text = intquantita
        TextBox8.Text = "€ " & dblvendita
        TextBox9.Text = "€ " & dblacquisto

    End Sub


    ''' <summary>
    ''' Fills DataGridView3 with one row per CampoA11/CampoA10 pair of Table20, across all groups
    ''' whatever ComboBox1 says. Totals go to TextBox4, TextBox5 and TextBox6.
    ''' </summary>
    Private Sub SituazioneMerce2()

        'Situazione Merce in corsa

        Dim cmd20 As MySqlCommand
        Dim cmd21 As MySqlCommand

        Dim dReader20 As MySqlDataReader
        Dim dReader21 As MySqlDataReader

        Dim intContatore As Integer = 0
        Dim intquantita As Integer = 0
        Dim dblvendita As Double = 0
        Dim dblacquisto As Double = 0
        Dim strSql

        Dim intNumStPar As Integer
        Dim intNumSottoGruppo As Integer

        Dim intI As Integer
        Dim intY As Integer

        DataGridView3.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        strSql = "SELECT Count(*) FROM Table20"

        cmd20 = New MySqlCommand(strSql, objConnection)
        dReader20 = cmd20.ExecuteReader

        dReader20.Read()

        intNumStPar = CInt(dReader20(0))

        dReader20.Close()

        strSql = "SELECT Count(*) FROM (SELECT Distinct(CampoA11) FROM Table20) as T1"

        cmd21 = New MySqlCommand(strSql, objConnection)
        dReader21 = cmd21.ExecuteReader

        dReader21.Read()

        intNumSottoGruppo = CInt(dReader21(0))

        dReader21.Close()

        ' When Table20 is empty there are no distinct groups, so the grid stays cleared and the
        ' three text boxes keep their previous text.
        If intNumSottoGruppo > 0 Then

            strSql = "SELECT CampoA11 FROM (SELECT Distinct(CampoA11) FROM Table20) as T1 ORDER BY CampoA11"

            Dim cmdSottoGruppo As New MySqlCommand(strSql, objConnection)
            Dim dReaderSottoGruppo As MySqlDataReader = cmdSottoGruppo.ExecuteReader

            Dim cmdfamiglia As MySqlCommand
            Dim dReaderfamiglia As MySqlDataReader
            Dim intNumfamiglia As Integer

            ' The loop count comes from the earlier distinct count, and the reader is advanced
            ' once per pass. Both queries use the same distinct CampoA11 set, and here it is
            ' sorted by CampoA11.
            For intI = 0 To intNumSottoGruppo - 1

                dReaderSottoGruppo.Read()

                ' The family count for the current group sets how many times the ordered family
                ' reader below is advanced.
                strSql = "SELECT Count(*) FROM (SELECT Distinct(CampoA10) FROM Table20 WHERE CampoA11=@sottogruppo) as T1"

                cmdfamiglia = New MySqlCommand(strSql, objConnection)
                cmdfamiglia.Parameters.AddWithValue("@sottogruppo", dReaderSottoGruppo(0).ToString)
                dReaderfamiglia = cmdfamiglia.ExecuteReader

                dReaderfamiglia.Read()

                intNumfamiglia = CInt(dReaderfamiglia(0))

                If intNumfamiglia > 0 Then

                    strSql = "SELECT CampoA10 FROM (SELECT Distinct(CampoA10) FROM Table20 WHERE CampoA11=@sottogruppo) as T1 ORDER BY CampoA10"

                    Dim cmdfam As New MySqlCommand(strSql, objConnection)
                    cmdfam.Parameters.AddWithValue("@sottogruppo", dReaderSottoGruppo(0).ToString)
                    Dim dReaderfam As MySqlDataReader = cmdfam.ExecuteReader

                    Dim cmdStPar As MySqlCommand
                    Dim dReaderStPar As MySqlDataReader

                    For intY = 0 To intNumfamiglia - 1

                        dReaderfam.Read()

                        ' Each pair is summed with both keys bound as parameters, taken as text
                        ' from the two outer readers.
                        strSql = "SELECT SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1),SUM(CampoN1) FROM Table20 WHERE CampoA11=@sottogruppo AND CampoA10=@famiglia"

                        cmdStPar = New MySqlCommand(strSql, objConnection)
                        cmdStPar.Parameters.AddWithValue("@sottogruppo", dReaderSottoGruppo(0).ToString)
                        cmdStPar.Parameters.AddWithValue("@famiglia", dReaderfam(0).ToString)
                        dReaderStPar = cmdStPar.ExecuteReader

                        dReaderStPar.Read()

                        DataGridView3.Rows.Add(1)

                        DataGridView3.Item(0, intContatore).Value = intContatore
                        DataGridView3.Item(1, intContatore).Value = dReaderSottoGruppo(0).ToString
                        ' A blank group shows "Indefinito" and a blank family shows "Indefinita".
                        ' Only the display changes; the query still used the blank value.
                        If DataGridView3.Item(1, intContatore).Value.ToString.TrimEnd(" ") = "" Then

                            DataGridView3.Item(1, intContatore).Value = "Indefinito"

                        End If
                        DataGridView3.Item(2, intContatore).Value = dReaderfam(0).ToString

                        If DataGridView3.Item(2, intContatore).Value.ToString.TrimEnd(" ") = "" Then

                            DataGridView3.Item(2, intContatore).Value = "Indefinita"

                        End If

                        ' Unlike SituazioneMerce3, these conversions are not wrapped in Try. A
                        ' NULL sum here, from NULL quantities or prices, would raise out of the
                        ' routine.
                        DataGridView3.Item(3, intContatore).Value = Math.Round(dReaderStPar(2), 2)

                        intquantita += DataGridView3.Item(3, intContatore).Value

                        DataGridView3.Item(4, intContatore).Value = Math.Round(dReaderStPar(0), 2)

                        ' Same text formatting as in SituazioneMerce3: no comma means ",00" is
                        ' appended, so 7 is shown as "7,00".
                        If DataGridView3.Item(4, intContatore).Value.ToString.Contains(",") Then

                            'prezzo che contiene la virgola

                            If DataGridView3.Item(4, intContatore).Value.ToString(DataGridView3.Item(4, intContatore).Value.ToString.Length - 2) = "," Then

                                'da aggiungere "0"
                                DataGridView3.Item(4, intContatore).Value &= "0"
                            End If

                        Else

                            'aggiungere tutto
                            DataGridView3.Item(4, intContatore).Value &= ",00"

                        End If

                        dblvendita += DataGridView3.Item(4, intContatore).Value

                        DataGridView3.Item(5, intContatore).Value = Math.Round(dReaderStPar(1) - dReaderStPar(0), 2)

                        If DataGridView3.Item(5, intContatore).Value.ToString.Contains(",") Then

                            'prezzo che contiene la virgola

                            If DataGridView3.Item(5, intContatore).Value.ToString(DataGridView3.Item(5, intContatore).Value.ToString.Length - 2) = "," Then

                                'da aggiungere "0"
                                DataGridView3.Item(5, intContatore).Value &= "0"
                            End If

                        Else

                            'aggiungere tutto
                            DataGridView3.Item(5, intContatore).Value &= ",00"

                        End If

                        dblacquisto += DataGridView3.Item(5, intContatore).Value

                        intContatore += 1

                        dReaderStPar.Close()

                    Next

                    dReaderfam.Read()

                End If

            Next

            dReaderSottoGruppo.Close()

            TextBox4.Text = intquantita
            TextBox5.Text = "€ " & dblvendita
            TextBox6.Text = "€ " & dblacquisto

        End If

    End Sub


    ''' <summary>
    ''' Fills DataGridView5 with one row per family (CampoA10) of Table20, of every group ("*Tutti*")
    ''' or of the group in ComboBox1, with its pieces, their value and the margin on it, as
    ''' Marketing's SituazioneMerce4 does on the Access file.
    ''' </summary>
    Private Sub SituazioneMerce4()
        ' Rows are added with positional values, so the six values must match the grid's column
        ' order: row number, group, family, pieces, value, margin.
        DataGridView5.Rows.Clear()
        ' Closed and opened again, as SituazioneAnagrafica does: a routine stopped by an error may leave a reader open on it.
        objConnection.Close()
        objConnection.Open()
        Dim Gruppo As String = ComboBox1.Text
        ' The WHERE clause is added only for a specific group. GROUP BY CampoA10 gives one row per
        ' family, sorted by family name.
        Dim cmd As New MySqlCommand("SELECT CampoA10,SUM(CampoN1),SUM(CampoV1*CampoN1),SUM(CampoV2*CampoN1) FROM Table20" & If(Gruppo = "*Tutti*", "", " WHERE CampoA11=@gruppo") & " GROUP BY CampoA10 ORDER BY CampoA10", objConnection)
        cmd.Parameters.AddWithValue("@gruppo", Gruppo)
        Dim reader As MySqlDataReader = cmd.ExecuteReader
        While reader.Read()
            ' A NULL sum counts as 0. For example, CampoN1 = 3 with CampoV1 = 2.5 gives 7.5, shown
            ' by Format as "7.50" or "7,50" depending on the culture.
            Dim Valore As Double = If(IsDBNull(reader(2)), 0, reader(2))
            ' The first column is the row count before the add, and the group column shows
            ' ComboBox1's text. With "*Tutti*", every row shows "*Tutti*" rather than the family's
            ' own group.
            DataGridView5.Rows.Add(DataGridView5.Rows.Count, If(Gruppo.Trim = "", "Indefinito", Gruppo), If(reader(0).ToString.Trim = "", "Indefinita", reader(0).ToString),
                                   If(IsDBNull(reader(1)), 0, reader(1)), Format(Valore, "0.00"), Format(If(IsDBNull(reader(3)), 0, reader(3)) - Valore, "0.00"))
        End While
        reader.Close()
        ' The connection is left closed here. Routines that run later reopen it because they check
        ' for the Closed state.
        objConnection.Close()
    End Sub
End Class
