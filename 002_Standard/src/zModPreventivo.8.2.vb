' Loads a stored record into the form, chosen by the number in ComboBox7 and the year in
' ComboBox1. Both loaders first resolve that pair to an ID. One fills the client text boxes from
' ClientePreventivo; the other adds one DataGridView1 row per ContenutoPreventivo line, sums its
' amounts into one of four DataGridView2 rows and the single DataGridView3 row, and pads every
' touched cell to two comma decimals. Each loader opens the shared objConnection if it is closed
' and closes it when done. The remaining handlers toggle controls, derive a net value from a gross
' one and cap the day of month.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class zModPreventivo
    Inherits Form

    Private Sub riempirighefattura()
        ' Any runtime error jumps to Errorfo. It closes the first two readers and the connection,
        ' shows a message, appends a dated entry to Error.log in the startup folder, then clears
        ' the error.
        On Error GoTo Errorfo
        Dim NrCliente As Integer
        Dim Sconto As Double = 0
        Dim scontomerce As Integer
        Dim Indice As Integer
        Dim iva As Integer
        Dim objcommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand.Connection = objConnection
        Dim PercentualeSconto As Double
        Dim PercentualeSconto3 As Double
        Dim Netto As Double
        Dim ScontoPrezzoUnit As Double
        Dim ScontoParticolare As Double
        Dim sql As String
        sql = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmd As MySqlCommand = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader As MySqlDataReader = cmd.ExecuteReader
        reader.Read()
        ' NrCliente becomes the ID for the chosen number and year. If no row matches, reading
        ' column 0 raises and control goes to Errorfo before any grid is touched.
        NrCliente = reader(0)
        reader.Close()

        ' The count is fetched first because it sets how many rows are added to DataGridView1 and
        ' how many reads the loop below makes. Both queries use the same Fattura filter.
        sql = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & NrCliente & ""
        Dim cmd1 As MySqlCommand = New MySqlCommand(sql, objConnection)
        Dim reader1 As MySqlDataReader = cmd1.ExecuteReader
        reader1.Read()
        Indice = reader1(0)
        reader1.Close()

        If Indice > 0 Then
            ' Rows are appended rather than cleared, yet indexed from 0 below, so the grids are
            ' expected to be empty on entry. DataGridView2 gets four rows, one per bucket picked
            ' by iva, and DataGridView3 one row of grand totals.
            DataGridView1.Rows.Add(Indice)
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)
            sql = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & NrCliente & ""
            Dim cmd2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            Dim reader2 As MySqlDataReader = cmd2.ExecuteReader
            For i = 0 To Indice - 1
                reader2.Read()

                ' Column 0 takes field 3, column 1 takes field 4 (the multiplier used for the row
                ' below), column 2 takes field 8 and column 3 takes field 2.
                DataGridView1.Rows(i).Cells(0).Value = reader2(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = reader2(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = reader2(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = reader2(2).ToString

                DataGridView1.Rows(i).Cells(9).Value = reader2(10).ToString
                Netto = reader2(10).ToString
                ScontoParticolare = reader2(10).ToString
                ' Column 4 is field 10 rounded to two decimals away from zero, and column 5 is
                ' field 4 times field 10. For example, field 4 = 3 and field 10 = 2.5 give 2,50
                ' and 7,50 once padded.
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(Netto, 2, MidpointRounding.AwayFromZero)
                Netto = reader2(4) * reader2(10)
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(Netto, 2, MidpointRounding.AwayFromZero)

                ' Field 6 is held as a fraction. A value of 0.1 shows as 10 in column 6 and keeps
                ' Sconto at 0.1, while 0 shows as the text 0.
                If reader2(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    Sconto = 0
                Else
                    DataGridView1.Rows(i).Cells(6).Value = reader2(6) * 100
                    Sconto = reader2(6)
                End If

                DataGridView1.Rows(i).Cells(7).Value = reader2(7)

                Netto = (reader2(4) * reader2(5) - reader2(7)) + (reader2(4) * reader2(5) - reader2(7)) * reader2(6)
                ' Any discount other than 0, one below 1 included, takes this branch.
                If DataGridView1.Rows(i).Cells(7).Value <> 0 Then

                    ScontoPrezzoUnit = ScontoParticolare
                    ScontoParticolare = Math.Round(((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(7).Value) / DataGridView1.Rows(i).Cells(1).Value), 2, MidpointRounding.AwayFromZero)

                    ' Assigning to the Integer scontomerce rounds Sconto times 100 to a whole
                    ' number, so 0.1 becomes 10; the formulas below divide it by 100 again.
                    scontomerce = Sconto * 100
                    Netto = Math.Round((((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value) * scontomerce / 100), 2, MidpointRounding.AwayFromZero)
                    Netto = Math.Round(((((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value) / DataGridView1.Rows(i).Cells(1).Value) * scontomerce / 100) * DataGridView1.Rows(i).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
                    Netto = Math.Round((((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value) * scontomerce / 100 + ((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value)), 2, MidpointRounding.AwayFromZero)
                    Netto = Math.Round((((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value) * scontomerce / 100 + ((ScontoPrezzoUnit * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value)), 2, MidpointRounding.AwayFromZero)
                    ' This last value is the one stored in column 8. The unit price is raised by
                    ' scontomerce percent of (price minus column 7 divided by column 1),
                    ' multiplied by column 1, and column 7 is subtracted. With price 10, column 7
                    ' = 6, column 1 = 3 and scontomerce 10: (10 + 8 × 0.1) × 3 − 6 = 26.40.
                    Netto = Math.Round(((ScontoPrezzoUnit + (ScontoPrezzoUnit - DataGridView1.Rows(i).Cells(7).Value / DataGridView1.Rows(i).Cells(1).Value) * scontomerce / 100) * DataGridView1.Rows(i).Cells(1).Value) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView1.Rows(i).Cells(8).Value = Netto

                Else
                    scontomerce = Sconto * 100
                    ' With column 7 at 0, the per-unit value is rounded first and only then
                    ' multiplied by column 1. Price 10, scontomerce 10 and column 1 = 3 give 11.00
                    ' × 3 = 33.
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((ScontoParticolare + ScontoParticolare * (scontomerce / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

                End If


                iva = 0


                ' The text of column 6 is compared with FIVA1 to FIVA4 in order, and the first
                ' match picks bucket 0 to 3. When none matches, iva keeps the 0 set above, so the
                ' row is added to the first DataGridView2 row.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        iva = 0
                        PercentualeSconto3 = FIVA1
                    Case FIVA2
                        iva = 1
                        PercentualeSconto3 = FIVA2
                    Case FIVA3
                        iva = 2
                        PercentualeSconto3 = FIVA3
                    Case FIVA4
                        iva = 3
                        PercentualeSconto3 = FIVA4
                End Select

                ' For each bucket, DataGridView2 column 0 sums column 5, column 2 sums column 7
                ' and column 3 sums column 8. DataGridView3 keeps the column 7 and column 8 sums
                ' across all rows. No step here writes DataGridView2 column 1.
                DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                DataGridView2.Rows(iva).Cells(2).Value = DataGridView2.Rows(iva).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1

                ' Padding runs after each row's sums are added, so the row's cells and all bucket
                ' and total cells are reformatted on every iteration.
                sistemadecimaliLOAD(i)

            Next

            reader2.Close()

        End If

        ' This is reached on success. The connection is closed so the next loader opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pippo As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pippo, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
Errorfo:
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If reader1 IsNot Nothing AndAlso Not reader1.IsClosed Then reader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pippo As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pippo, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Pads the comma-decimal text of columns 4, 5, 7 and 8 of the given row, then the totals in
    ''' DataGridView2 and DataGridView3, so each shows two decimals. Every cell follows the same
    ''' rule, based on where its single comma falls: 12,5 gains one 0, 12, gains 00, and 12,55 is
    ''' unchanged.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim integ As Object
        Dim deci As String
        Dim prezzo As String
        Dim qtyordinata As String = ""

        prezzo = DataGridView1.Rows(riga).Cells(4).Value
        integ = ""

        ' Split yields exactly two parts only when there is one comma. Text with no comma, an
        ' empty cell included, takes the else branch and gains ,00, so 12 becomes 12,00; text with
        ' two or more commas also gains ,00.
        If UBound(Split(prezzo, ",")) = 1 Then
            ' InStr is 1-based, so a comma at Len − 1 leaves one digit after it (12,5 has its
            ' comma at 3 and a length of 4), and a comma at Len leaves none.
            If InStr(1, prezzo, ",") = Len(prezzo) - 1 Then
                integ = "0"
            Else
                If InStr(1, prezzo, ",") = Len(prezzo) Then
                    integ = "00"
                Else
                    integ = ""
                End If
            End If
        Else
            integ = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = prezzo & integ

        prezzo = DataGridView1.Rows(riga).Cells(5).Value
        integ = ""
        If UBound(Split(prezzo, ",")) = 1 Then
            If InStr(1, prezzo, ",") = Len(prezzo) - 1 Then
                integ = "0"
            Else
                If InStr(1, prezzo, ",") = Len(prezzo) Then
                    integ = "00"
                Else
                    integ = ""
                End If
            End If
        Else
            integ = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = prezzo & integ

        prezzo = DataGridView1.Rows(riga).Cells(7).Value
        integ = ""
        If UBound(Split(DataGridView1.Rows(riga).Cells(7).Value, ",")) = 1 Then
            If InStr(1, prezzo, ",") = Len(prezzo) - 1 Then
                integ = "0"
            Else
                If InStr(1, prezzo, ",") = Len(prezzo) Then
                    integ = "00"
                Else
                    integ = ""
                End If
            End If
        Else
            integ = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = prezzo & integ

        prezzo = DataGridView1.Rows(riga).Cells(8).Value
        integ = ""
        If UBound(Split(prezzo, ",")) = 1 Then
            If InStr(1, prezzo, ",") = Len(prezzo) - 1 Then
                integ = "0"
            Else
                If InStr(1, prezzo, ",") = Len(prezzo) Then
                    integ = "00"
                Else
                    integ = ""
                End If
            End If
        Else
            integ = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = prezzo & integ


        ' Covers bucket rows 0 to 3 of DataGridView2 in columns 0, 2 and 3. Column 1 is skipped,
        ' and the sums above never write it.
        For i = 0 To 3
            For ii = 0 To 3
                If ii <> 1 Then
                    prezzo = DataGridView2.Rows(i).Cells(ii).Value
                    integ = ""
                    If UBound(Split(prezzo, ",")) = 1 Then
                        If InStr(1, prezzo, ",") = Len(prezzo) - 1 Then
                            integ = "0"
                        Else
                            If InStr(1, prezzo, ",") = Len(prezzo) Then
                                integ = "00"
                            Else
                                integ = ""
                            End If
                        End If
                    Else
                        integ = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(ii).Value = prezzo & integ
                End If
            Next
        Next i

        ' Covers both grand-total cells in row 0 of DataGridView3.
        For z = 0 To 1
            prezzo = DataGridView3.Rows(0).Cells(z).Value
            integ = ""
            If UBound(Split(prezzo, ",")) = 1 Then
                If InStr(1, prezzo, ",") = Len(prezzo) - 1 Then
                    integ = "0"
                Else
                    If InStr(1, prezzo, ",") = Len(prezzo) Then
                        integ = "00"
                    Else
                        integ = ""
                    End If
                End If
            Else
                integ = ",00"
            End If
            DataGridView3.Rows(0).Cells(z).Value = prezzo & integ
        Next z


    End Sub

    ''' <summary>
    ''' Fills the client text boxes from the ClientePreventivo row tied to the same ID that
    ''' riempirighefattura resolves. Fields are read by their position in the SELECT list, not in
    ''' text box order; for example, TextBox3 receives Città at position 6.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errordati
        Dim objcommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objcommand.Connection = objConnection
        Dim sql As String
        Dim NrCliente As Integer

        sql = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cmd As MySqlCommand = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader As MySqlDataReader = cmd.ExecuteReader
        reader.Read()
        ' As in riempirighefattura, a number and year pair with no row raises here and control
        ' goes to errordati.
        NrCliente = reader(0)
        reader.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & NrCliente & ""
        Dim cmd1 As MySqlCommand = New MySqlCommand(sql, objConnection)
        Dim reader1 As MySqlDataReader = cmd1.ExecuteReader
        reader1.Read()
        TextBox20.Text = reader1(0).ToString
        TextBox19.Text = reader1(1).ToString
        TextBox21.Text = reader1(2).ToString
        TextBox3.Text = reader1(6).ToString
        TextBox4.Text = reader1(3).ToString
        TextBox5.Text = reader1(4).ToString
        TextBox7.Text = reader1(5).ToString
        TextBox18.Text = reader1(9).ToString
        TextBox8.Text = reader1(7).ToString
        TextBox9.Text = reader1(8).ToString
        TextBox22.Text = reader1(10).ToString
        ' This runs after TextBox20 and TextBox19 are set, and their change handlers call
        ' controlloradiobutton, which may check either radio button. The stored value therefore
        ' decides the final choice: R checks RadioButton1, and any other value checks
        ' RadioButton2.
        If reader1(11).ToString = "R" Then RadioButton1.Checked = True Else RadioButton2.Checked = True
        reader1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pippo As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pippo, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Closes whichever reader is still open and the connection, then reports and logs the error the
' same way Errorfo does.
errordati:
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If reader1 IsNot Nothing AndAlso Not reader1.IsClosed Then reader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pippo As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(pippo, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
        Exit Sub
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        riempidaticlienti()

        ' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub ComboBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged
        ' Button3 is enabled exactly while ComboBox8 holds any text.
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        controlloradiobutton()
    End Sub


    Private Sub controlloradiobutton()
        ' There are three cases. If TextBox20, TextBox19 and TextBox21 are all filled,
        ' PictureBox3, Label29 and both radio buttons are shown. If TextBox20 is filled but either
        ' other box is empty, they are hidden and RadioButton1 is checked. If TextBox20 is empty,
        ' they are hidden and RadioButton2 is checked.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim imponibile As Double
        Dim aliquota As Integer
        Dim iva As String
        Dim prezzo As Double
        ' Removes a percentage from the value in TextBox12: 122 with a ComboBox3 rate of 22 gives
        ' 122 / 1.22 = 100. Text that cannot convert to Double or Integer raises an error, and
        ' this method has no handler for it.
        imponibile = TextBox12.Text
        iva = ComboBox3.Text
        aliquota = ComboBox3.Text
        prezzo = imponibile / (1 + (aliquota / 100))
        Math.Round(prezzo, 2, MidpointRounding.AwayFromZero)
        ' The result written back is rounded to three decimals away from zero.
        TextBox12.Text = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' The month text is converted to a number for the comparison, so the cap is applied only
        ' when both the month and the day are numeric.
        If IsNumeric(ComboBox9.Text) AndAlso IsNumeric(TextBox1.Text) Then
        ' Months 4, 6, 9 and 11 cap the day at 30, month 2 at 29, and any other month at 31.
        ' Writing a capped value back raises TextChanged again; that second pass finds the value
        ' within the cap and stops. For example, month 4 with day 35 becomes 30.
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If TextBox1.Text > 30 Then
                TextBox1.Text = "30"
            End If
        Else
            If TextBox1.Text <> "" Then
                If ComboBox9.Text = 2 Then
                    If Int(TextBox1.Text) > 29 Then
                        TextBox1.Text = "29"
                    End If
                Else
                    If TextBox1.Text > 31 Then
                        TextBox1.Text = "31"
                    End If
                End If
            End If
        End If
        End If
        ' MODrighe and MODrighe2 run for every numeric day. After a cap they run once in the
        ' nested pass and again here, both times with the capped value.
        If TextBox1.Text <> "" And IsNumeric(TextBox1.Text) Then
            MODrighe()
            MODrighe2()
        End If
    End Sub

End Class
