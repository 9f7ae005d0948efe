' Loads a saved quote into the form: riempifattura finds the quote by the number and year in
' ComboBox7 and ComboBox1, fills the header and customer fields, then calls riempirighefattura to
' fill the line grid. Each line also adds its amounts into one of four VAT rows in DataGridView2
' and into the single totals row of DataGridView3. After each line, sistemadecimaliLOAD rewrites
' those cells as comma-decimal text with two digits. RiempicomboIVA puts the quote's four rates
' into column 1 of DataGridView2, or FIVA1 to FIVA4 when they cannot be read. Both loaders share
' objConnection, opening it when closed and closing it at the end, and report errors the same way.
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the first IvaPreventivi row for IDF into column 1 of rows 0 to 3, so DataGridView2
    ''' must already have four rows; with no row, DR(0) throws and the Catch shows FIVA1 to FIVA4
    ''' instead and passes them to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer) 'qui carica l'IVA!
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim DR As OleDb.OleDbDataReader = Nothing
        Try
            Dim query As String = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            Dim Comando As New OleDb.OleDbCommand(query, objConnection)
            DR = Comando.ExecuteReader
            DR.Read()
            ' Each rate is shown as text with a percent sign, e.g. 22 becomes "22%";
            ' sistemadecimaliLOAD skips column 1, so this text stays as written.
            DataGridView2.Rows(0).Cells(1).Value = DR(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = DR(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = DR(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = DR(3) & "%"
            riempiiva(DR(0), DR(1), DR(2), DR(3))
            DR.Close()

        Catch ex As Exception
            ' The reader may still be open if the failure came after ExecuteReader, and it is
            ' closed so the shared connection is free for later commands.
            If DR IsNot Nothing AndAlso Not DR.IsClosed Then DR.Close()

            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters: cancellafattura runs first, then the header and customer fields are filled,
    ''' the VAT rates go into DataGridView2 before riempirighefattura adds line amounts to the same
    ''' rows, and TextBox23 is filled last.
    ''' </summary>
    Private Sub riempifattura()
        ' With On Error GoTo, any failure jumps straight to ERR_Handler and skips the rest of the
        ' load, e.g. CInt on non-numeric combo text or reading a column after Read found no row.
        On Error GoTo ERR_Handler


        cancellafattura()
        Dim cc As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cc.Connection = objConnection
        Dim valoreARTIVA
        Dim query As String = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim C0 As New OleDb.OleDbCommand(query, objConnection)
        ' OleDb binds ? placeholders by position, so Numero must be added before Anno.
        C0.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        C0.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim DR0 As OleDb.OleDbDataReader
        DR0 = C0.ExecuteReader
        ' Only the first matching quote is read; if none matches, DR0(0) throws and control goes
        ' to ERR_Handler.
        DR0.Read()
        ComboBox4.Text = DR0(0)
        TextBox15.Text = DR0(1)
        TextBox16.Text = DR0(2)
        TextBox17.Text = DR0(3)
        valoreARTIVA = DR0(4).ToString
        DR0.Close()


        Dim fattura As Integer
        query = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim ID As New OleDb.OleDbCommand(query, objConnection)
        ID.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        ID.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim DRID As OleDb.OleDbDataReader
        DRID = ID.ExecuteReader
        DRID.Read()
        ' This ID is the key used below for ClientePreventivo.Fattura, IvaPreventivi.IDfattura and
        ' Table01.CampoA5, and again inside riempirighefattura.
        fattura = DRID(0)
        DRID.Close()

        RiempicomboIVA(fattura) 'carica le percentuali delle iva!

        '====apre puntamento====
        If valoreARTIVA <> "" Then 'qui blocco forza inserimento
        End If

        '====chiude puntamento====

        '==carica il mese attuale====
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Dim c6 As String = "SELECT Giorno FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim C5 As New OleDb.OleDbCommand(c6, objConnection)
        C5.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        C5.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim DR5 As OleDb.OleDbDataReader
        DR5 = C5.ExecuteReader
        DR5.Read()

        GIORNO = DR5(0)
        DR5.Close()
        '==carica il mese attuale====

        Dim documento As Integer = 0

        Dim query1 As String
        query1 = "SELECT RagSociale,Cognome,Nome FROM ClientePreventivo WHERE Fattura=" & fattura & ""
        Dim C1 As New OleDb.OleDbCommand(query1, objConnection)
        Dim dr1 As OleDb.OleDbDataReader
        dr1 = C1.ExecuteReader
        dr1.Read()
        ' With a company name "X", surname "Y" and name "Z" the text is "X (Y Z)"; with only a
        ' surname it is "Y Z"; otherwise the company name alone. SelectedItem changes the
        ' selection only if ComboBox8 holds an equal item.
        If dr1(0).ToString <> "" And dr1(1).ToString <> "" Then
            ComboBox8.SelectedItem = dr1(0).ToString & " (" & dr1(1).ToString & " " & dr1(2).ToString & ")"
        ElseIf dr1(0).ToString = "" And dr1(1).ToString <> "" Then
            ComboBox8.SelectedItem = dr1(1).ToString & " " & dr1(2).ToString
        Else
            ComboBox8.SelectedItem = dr1(0).ToString
        End If

        '===========================
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim query_1 As String
        ' Columns are read by position, so this SELECT order decides which text box gets which
        ' field; Intestazione is selected but not read. dr1 stays open until after this reader is
        ' closed.
        query_1 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & fattura & ""
        Dim C1_ As New OleDb.OleDbCommand(query_1, objConnection)
        Dim dr1_ As OleDb.OleDbDataReader
        dr1_ = C1_.ExecuteReader
        dr1_.Read()
        TextBox20.Text = dr1_(0).ToString
        TextBox19.Text = dr1_(1).ToString
        TextBox21.Text = dr1_(2).ToString
        TextBox3.Text = dr1_(5).ToString
        TextBox4.Text = dr1_(4).ToString
        TextBox5.Text = dr1_(3).ToString
        TextBox7.Text = dr1_(6).ToString
        TextBox18.Text = dr1_(7).ToString
        TextBox8.Text = dr1_(8).ToString
        TextBox9.Text = dr1_(9).ToString
        TextBox22.Text = dr1_(10).ToString
        dr1_.Close()

        '===========================
        documento = 1
        dr1.Close()
        '============================
        If documento = 1 Then riempicampicliente()
        riempirighefattura()
        '===============aggiunta del 11/03/2014==================================

        Dim IN_N As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query_0 As String


        ' CampoA5 is compared as text, so the ID is wrapped in quotes; counting first avoids
        ' reading from an empty result.
        query_0 = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & fattura & "'"
        Dim COuntN As New OleDb.OleDbCommand(query_0, objConnection)
        Dim DRN As OleDb.OleDbDataReader
        DRN = COuntN.ExecuteReader
        DRN.Read()
        IN_N = DRN(0)
        DRN.Close()

        If IN_N > 0 Then
            query_0 = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & fattura & "'"

            Dim CN1 As New OleDb.OleDbCommand(query_0, objConnection)
            ' When several rows match, only the first CampoA6 value found goes to TextBox23.
            dr0 = CN1.ExecuteReader
            dr0.Read()
            TextBox23.Text = dr0(0).ToString
            dr0.Close()

        End If

        ' On success the connection is closed and execution falls through into ERR_Handler, where
        ' Err.Number is 0 and nothing more happens.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ERR_Handler:

        If Err.Number = 0 Then


        Else
            ' On failure the connection is closed, a message with the error number and form name
            ' is shown, and a line with date, time, number, Err.Erl and description is appended to
            ' Error.log in the startup folder.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        '==================================================================
    End Sub


    ''' <summary>
    ''' Looks up the quote ID on its own and rebuilds its lines in DataGridView1. Each line's
    ''' amounts are added onto whatever DataGridView2 and DataGridView3 already hold, so those
    ''' totals must start empty for the sums to be right.
    ''' </summary>
    Private Sub riempirighefattura()

        Dim percentualesconto As Double = 0

        On Error GoTo ERR_Handler
        Dim c1 As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        c1.Connection = objConnection

        Dim fattura As Integer
        Dim query As String = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        Dim c5 As New OleDb.OleDbCommand(query, objConnection)
        c5.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        c5.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim DR5 As OleDb.OleDbDataReader
        DR5 = c5.ExecuteReader
        DR5.Read()
        fattura = DR5(0)
        DR5.Close()

        Dim righe As Integer
        query = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & fattura & ""
        Dim c2 As New OleDb.OleDbCommand(query, objConnection)
        Dim DR As OleDb.OleDbDataReader
        DR = c2.ExecuteReader
        DR.Read()
        righe = DR(0)
        ' A quote with no lines adds no rows.
        If righe > 0 Then DataGridView1.Rows.Add(righe)
        DR.Close()

        Dim i As Integer
        Dim aliquota As Integer
        query = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & fattura & ""
        Dim C3 As New OleDb.OleDbCommand(query, objConnection)
        Dim DR1 As OleDb.OleDbDataReader
        DR1 = C3.ExecuteReader
        ' The loop writes rows 0 to righe-1, which are the rows just added only when DataGridView1
        ' started empty.
        For i = 0 To righe - 1
            DR1.Read()
            ' Mapping is by position in SELECT *: cell 0 from field 3, cell 1 from field 4 (used
            ' below as the quantity), cell 2 from field 8, cell 3 from field 2.
            DataGridView1.Rows(i).Cells(0).Value = DR1(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = DR1(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = DR1(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = DR1(2).ToString
            ' FA2 keeps the unrounded value of field 10 for the cell 8 calculations, while cell 4
            ' shows it rounded half away from zero, e.g. 0.125 becomes 0.13.
            Dim FA As Double = DR1(10).ToString
            Dim FA2 As Double = DR1(10).ToString
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(FA, 2, MidpointRounding.AwayFromZero)
            FA = DR1(4) * DR1(10)
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(FA, 2, MidpointRounding.AwayFromZero)
            ' Field 6 is a fraction shown in cell 6 as a percent, e.g. 0.25 becomes 25, while zero
            ' is stored as the text "0".
            If DR1(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                percentualesconto = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = DR1(6) * 100
                percentualesconto = DR1(6)
            End If

            DataGridView1.Rows(i).Cells(7).Value = DR1(7)
            FA = DR1(4) * DR1(5) - DR1(7) + (DR1(4) * DR1(5) - DR1(7)) * DR1(6)

            ' A non-zero cell 7 is taken off the line total before the percentage applies: unit
            ' 10, cell 7 equal to 4, quantity 2 and 20 percent give (10 + (10 - 4/2) × 20/100) × 2
            ' - 4 = 19.2, the same as (10 × 2 - 4) × 1.2.
            If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                Dim unitacontabim1 As Double = FA2
                Dim contabimpcosto As Double = DataGridView1.Rows(i).Cells(7).Value
                Dim contabimtipoquanti As Double = DataGridView1.Rows(i).Cells(1).Value
                ' The Integer conversion rounds the rate to the nearest whole percent, so
                ' fractions of a percent are lost.
                Dim contabimpercsconto As Integer = percentualesconto * 100
                Dim contabimtotalesconzed As Double = Math.Round(unitacontabim1 * contabimtipoquanti - contabimpcosto, 2, MidpointRounding.AwayFromZero)
                Dim contabimcostoscontato As Double = Math.Round(contabimtotalesconzed * contabimpercsconto / 100, 2, MidpointRounding.AwayFromZero)
                Dim contabimcostosenzaconzed As Double = Math.Round(((unitacontabim1 + ((unitacontabim1 - contabimpcosto / contabimtipoquanti) * contabimpercsconto / 100)) * contabimtipoquanti) - contabimpcosto, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(i).Cells(8).Value = contabimcostosenzaconzed
            Else
                ' With a 20 percent rate, unit 10 and quantity 2, the unit becomes 10 + 10 × 0.2 =
                ' 12 before rounding, then 12 × 2 = 24.
                Dim percentualesconto1 As Integer = percentualesconto * 100
                ' Here cell 7 is zero, and rounding happens before the quantity is applied.
                ' Example: unit 10, rate 0 and quantity 2 give 10 × 2 = 20.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round((FA2 + FA2 * (percentualesconto1 / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
            End If


            ' Cell 6's text is compared with each of FIVA1 to FIVA4 as text; the first match picks
            ' row 0 to 3, and with no match IVA keeps 0, so the amounts go to the first row.
            Dim IVA As Integer = 0

            Dim roba As String = DataGridView1.Rows(i).Cells(6).Value.ToString
            If roba = CStr(FIVA1) Then
                IVA = 0
                aliquota = FIVA1
            ElseIf roba = CStr(FIVA2) Then
                IVA = 1
                aliquota = FIVA2
            ElseIf roba = CStr(FIVA3) Then
                IVA = 2
                aliquota = FIVA3
            ElseIf roba = CStr(FIVA4) Then
                IVA = 3
                aliquota = FIVA4
            End If

            ' Earlier totals here are text after sistemadecimaliLOAD while this line's cells are
            ' still numbers, so + adds numerically with the text converted back. Column 0 sums
            ' cell 5, column 2 sums cell 7 and column 3 sums cell 8.
            DataGridView2.Rows(IVA).Cells(0).Value = (DataGridView2.Rows(IVA).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(IVA).Cells(2).Value = (DataGridView2.Rows(IVA).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value) * 1
            DataGridView2.Rows(IVA).Cells(3).Value = (DataGridView2.Rows(IVA).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

            ' Row 0 holds the grand totals over all lines: cell 0 sums cell 7 and cell 1 sums cell
            ' 8.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

            ' Formatting runs after this line's amounts are added, so the next line adds onto the
            ' padded text totals.
            sistemadecimaliLOAD(i)
        Next
        DR1.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ERR_Handler:
        If Err.Number = 0 Then

        Else
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

    End Sub
    ''' <summary>
    ''' Pads amounts to two comma decimals: "12,5" gets "0" to become "12,50", "12," gets "00",
    ''' "12,34" is left alone, and text with no comma or with more than one comma gets ",00", so
    ''' "12" becomes "12,00".
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        Dim valutauno As String

        ' Assigning the cell's number to a String converts it with the current culture, so a
        ' decimal part is found only where that culture writes a comma.
        valutauno = DataGridView1.Rows(riga).Cells(4).Value
        Dim finale As String = ""
        Dim vett() = Split(valutauno, ",")

        If UBound(vett) = 1 Then
            If valutauno.LastIndexOf(",") = valutauno.Length - 2 Then
                finale = "0"
            ElseIf valutauno.LastIndexOf(",") = valutauno.Length - 1 Then
                finale = "00"
            Else
                finale = ""
            End If
        Else
            finale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(4).Value = valutauno & finale

        valutauno = DataGridView1.Rows(riga).Cells(5).Value
        finale = ""
        vett = Split(valutauno, ",")

        If UBound(vett) = 1 Then
            If valutauno.LastIndexOf(",") = valutauno.Length - 2 Then
                finale = "0"
            ElseIf valutauno.LastIndexOf(",") = valutauno.Length - 1 Then
                finale = "00"
            Else
                finale = ""
            End If
        Else
            finale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(5).Value = valutauno & finale

        valutauno = DataGridView1.Rows(riga).Cells(7).Value
        finale = ""
        vett = Split(valutauno, ",")

        If UBound(vett) = 1 Then
            If valutauno.LastIndexOf(",") = valutauno.Length - 2 Then
                finale = "0"
            ElseIf valutauno.LastIndexOf(",") = valutauno.Length - 1 Then
                finale = "00"
            Else
                finale = ""
            End If
        Else
            finale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(7).Value = valutauno & finale

        valutauno = DataGridView1.Rows(riga).Cells(8).Value
        finale = ""
        vett = Split(valutauno, ",")

        If UBound(vett) = 1 Then
            If valutauno.LastIndexOf(",") = valutauno.Length - 2 Then
                finale = "0"
            ElseIf valutauno.LastIndexOf(",") = valutauno.Length - 1 Then
                finale = "00"
            Else
                finale = ""
            End If
        Else
            finale = ",00"
        End If

        DataGridView1.Rows(riga).Cells(8).Value = valutauno & finale

        'calcoli IVA
        Dim valutauno2 As String = ""
        ' Column 1 is skipped because it holds the rate text with a percent sign. Padded values
        ' like "12,50" come out unchanged, so reformatting all four rows for every line gives the
        ' same result.
        For i = 0 To 3
            For o = 0 To 3
                If o <> 1 Then
                    valutauno2 = DataGridView2.Rows(i).Cells(o).Value
                    finale = ""
                    Dim vett2() = Split(valutauno2, ",")
                    If UBound(vett2) = 1 Then
                        If valutauno2.LastIndexOf(",") = valutauno2.Length - 2 Then
                            finale = "0"
                        ElseIf valutauno2.LastIndexOf(",") = valutauno2.Length - 1 Then
                            finale = "00"
                        Else
                            finale = ""
                        End If
                    Else
                        finale = ",00"
                    End If

                    DataGridView2.Rows(i).Cells(o).Value = valutauno2 & finale
                End If
            Next
        Next

        'calcoli SCONTO
        valutauno2 = ""
        ' Both cells of the totals row are padded the same way on every call.
        For i = 0 To 1
            valutauno2 = DataGridView3.Rows(0).Cells(i).Value
            finale = ""
            Dim vett2() = Split(valutauno2, ",")
            If UBound(vett2) = 1 Then
                If valutauno2.LastIndexOf(",") = valutauno2.Length - 2 Then
                    finale = "0"
                ElseIf valutauno2.LastIndexOf(",") = valutauno2.Length - 1 Then
                    finale = "00"
                Else
                    finale = ""
                End If
            Else
                finale = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = valutauno2 & finale
        Next

    End Sub
End Class
