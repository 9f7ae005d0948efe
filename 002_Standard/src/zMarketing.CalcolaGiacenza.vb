' Stock figures for goods are worked out from MySQL tables and shown in a grid on the form.
' SituazioneMerce5 writes one DataGridView3 row per Table20 item, with loads, sales or unloads,
' stock and warehouse, and puts the totals in text boxes. Somma runs each per-item SUM query, and
' CalcolaGiacenza works out period stock from the movements. Every query shares objConnection:
' SituazioneMerce5 opens it and closes it at its end, and the helpers it calls rely on it being
' open already. The radio button, checkbox and picker handlers rebuild the grid.
Imports MySql.Data.MySqlClient
Partial Public Class zMarketing
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Returns the CARICO quantities minus the SCARICO quantities in Movimenti for the item, dated
    ''' between the two pickers with both ends included. For example, loads of 50 and 20 and one
    ''' unload of 30 give 40. It returns 0 when TextBox1 and TextBox2 are both empty or the item is
    ''' not in Merce.
    ''' </summary>
    Public Function CalcolaGiacenza(ByVal IDMerce As Integer)
        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then

            Dim DataOnOff As String = "Off"
            Dim dataINIZIO As String = ""
            Dim datafine As String = ""
            dataINIZIO = CStr(DateTimePicker1.Value.Month) & "/" & CStr(DateTimePicker1.Value.Day) & "/" & CStr(DateTimePicker1.Value.Year)
            datafine = CStr(DateTimePicker2.Value.Month) & "/" & CStr(DateTimePicker2.Value.Day) & "/" & CStr(DateTimePicker2.Value.Year)
            ' The bounds quoted into the SQL below are the strings Principale.DataMySql gives for
            ' the pickers' values.
            dataINIZIO = Principale.DataMySql(DateTimePicker1.Value, "D")
            datafine = Principale.DataMySql(DateTimePicker2.Value, "D")

            Dim StrSql As String, intRowCount As Integer
            Dim objCommand As MySqlCommand, objDataReader As MySqlDataReader

            'OTTENGO IL NUMERO DI RIGHE
            StrSql = "SELECT count(*) FROM Merce WHERE ID=" & IDMerce & ""
            objCommand = New MySqlCommand(StrSql, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            intRowCount = CInt(objDataReader(0))
            ' Each reader is closed before the next command runs, because a MySqlConnection allows
            ' only one open reader at a time.
            objDataReader.Close()

            ' An item missing from Merce gives 0 without any query on Movimenti.
            If intRowCount < 1 Then
                Return 0
            End If

            StrSql = "SELECT count(*) FROM Movimenti WHERE Merce=" & IDMerce & " and data>='" & dataINIZIO & "' and Data<='" & datafine & "' and Tipologia='CARICO'"
            Dim cmd3 As New MySqlCommand(StrSql, objConnection)
            Dim reader3 As MySqlDataReader = cmd3.ExecuteReader
            reader3.Read()
            intRowCount = CInt(reader3(0))
            reader3.Close()
            Dim CaricoTotale As Integer = 0
            ' The rows are counted first so the SUM is read only when some exist; SUM over no rows
            ' gives NULL, which CInt cannot convert.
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
            ' The result is negative when the unloads in the period exceed the loads.
            Return CaricoTotale - ScaricoTotale

        Else
            Return 0
        End If



    End Function

    ''' <summary>
    ''' CheckedChanged also fires when the button is unchecked, so switching between sales and
    ''' unloads rebuilds the grid once per change.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        SituazioneMerce5()
    End Sub
    ''' <summary>
    ''' The picker dates count only when CheckBox1 is ticked, so otherwise the grid is not rebuilt.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If CheckBox1.Checked = True Then
            SituazioneMerce5()
        End If

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        If CheckBox1.Checked = True Then
            SituazioneMerce5()
        End If
    End Sub

    ''' <summary>
    ''' Ticking or unticking adds or drops the period filter and switches where the stock comes
    ''' from.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        SituazioneMerce5()
    End Sub











    ''' <summary>
    ''' Fills DataGridView3 with one row per Table20 item of the line in ComboBox2 (every line when
    ''' none is chosen), as Marketing's SituazioneMerce5 does on the Access file: its loads, its sales
    ''' (RadioButton1) or unloads and their share of the loads, in the period of CheckBox1 when it is
    ''' ticked; its stock, warehouse and prices. The totals go to TextBox4, TextBox5, TextBox6, TextBox13.
    ''' </summary>
    Private Sub SituazioneMerce5()
        ' The same filter is appended to both sum queries; Somma supplies @dal and @al.
        Dim Periodo As String = If(CheckBox1.Checked, " AND Data>=@dal AND Data<=@al", "")
        DataGridView3.Columns(6).HeaderText = If(RadioButton1.Checked, "Vendite", "Scarico")
        ' The percentage header follows column 6, for example "(%)Vendite".
        DataGridView3.Columns(7).HeaderText = "(%)" & DataGridView3.Columns(6).HeaderText
        DataGridView3.Rows.Clear()
        ' Closed and opened again, as SituazioneAnagrafica does: a routine stopped by an error may leave a reader open on it.
        objConnection.Close()
        objConnection.Open()
        ' Maps a warehouse ID, as text, to its name for the lookup on each item's CampoN2 below.
        Dim Magazzini As New Dictionary(Of String, String)
        Dim cmd As New MySqlCommand("SELECT ID,Nome FROM Magazzino", objConnection)
        Dim reader As MySqlDataReader = cmd.ExecuteReader
        While reader.Read()
            Magazzini(reader(0).ToString) = reader(1).ToString
        End While
        reader.Close()
        Dim Merci As New DataTable
        ' The WHERE is added only when a line is chosen; @linea is supplied either way. Sorting by
        ' CampoA6 groups the rows by line.
        cmd = New MySqlCommand("SELECT CODICE,CampoA1,CampoA3,CampoN1,CampoV1,CampoV2,CampoN2,CampoA6 FROM Table20" & If(ComboBox2.Text = "", "", " WHERE CampoA6=@linea") & " ORDER BY CampoA6", objConnection)
        cmd.Parameters.AddWithValue("@linea", ComboBox2.Text)
        Merci.Load(cmd.ExecuteReader)
        Dim Pezzi, Uscite As Integer
        Dim Valore, Prezzo As Double
        For Each m As DataRow In Merci.Rows
            Dim Carico As Integer = Somma("SELECT SUM(Quantita) FROM Movimenti WHERE Merce=@merce AND Tipologia='CARICO'" & Periodo, m(0))
            ' With RadioButton1 the outflow is the Qta in StatCli; otherwise it is the SCARICO
            ' movements. The period filter on Data applies to either table.
            Dim Uscita As Integer = Somma(If(RadioButton1.Checked, "SELECT SUM(Qta) FROM StatCli WHERE IDMerce=@merce", "SELECT SUM(Quantita) FROM Movimenti WHERE Merce=@merce AND Tipologia='SCARICO'") & Periodo, m(0))
            ' With a period the stock comes from the movements in it; otherwise the stored CampoN1
            ' is used.
            Dim Giacenza As Integer = If(CheckBox1.Checked, CalcolaGiacenza(m(0)), m(3))
            Dim Magazzino As String = m(6).ToString
            ' On a miss TryGetValue sets Magazzino to Nothing, so an unknown warehouse ID leaves
            ' the cell empty. Column 7 is the outflow as a share of the loads, rounded to 2
            ' decimals: 15 out of 60 gives "25 %".
            Magazzini.TryGetValue(Magazzino, Magazzino)
            ' With no line chosen the model shows its line, "(Indefinita)" when it has none.
            DataGridView3.Rows.Add(m(0), m(1), If(ComboBox2.Text = "", m(2) & " (" & If(m(7).ToString.Trim = "", "Indefinita", m(7)) & ")", m(2)), Carico, Giacenza, Magazzino,
                                   Uscita, Math.Round(Uscita / Carico * 100, 2, MidpointRounding.AwayFromZero) & " %", m(4), m(5))
            Pezzi += Giacenza
            Uscite += Uscita
            ' NULL values in CampoV1 and CampoV2 count as 0 in the totals.
            Valore += If(IsDBNull(m(4)), 0, m(4))
            Prezzo += If(IsDBNull(m(5)), 0, m(5))
        Next
        ' The warehouse is shown only when the goods stand in more than one.
        DataGridView3.Columns(5).Visible = Merci.DefaultView.ToTable(True, "CampoN2").Rows.Count > 1
        TextBox4.Text = Pezzi
        TextBox5.Text = "€ " & Valore
        TextBox6.Text = "€ " & Prezzo
        TextBox13.Text = Uscite
        ' Closes the connection opened at the start, which the helper queries used along the way.
        objConnection.Close()
    End Sub

    ' What the query sums for the item, in the period of the pickers where it asks for one; 0 for no rows.
    Private Function Somma(ByVal sql As String, ByVal merce As Object) As Integer
        Dim cmd As New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@merce", merce)
        ' Both dates are always added, and a query without them ignores them. .Date drops the
        ' time, so each bound is the picked day at midnight.
        cmd.Parameters.AddWithValue("@dal", DateTimePicker1.Value.Date)
        cmd.Parameters.AddWithValue("@al", DateTimePicker2.Value.Date)
        Dim valore As Object = cmd.ExecuteScalar()
        ' A SUM that matches no rows gives DBNull, which is turned into 0 here instead of being
        ' passed to CInt.
        Return If(IsDBNull(valore), 0, CInt(valore))
    End Function
End Class
