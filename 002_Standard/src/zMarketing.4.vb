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











    Private Sub SituazioneMerce5()
    End Sub
End Class
