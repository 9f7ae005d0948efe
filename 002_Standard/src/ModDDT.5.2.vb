' Loads a stored DDT into the form, picked by the number in ComboBox7 and the year in ComboBox1.
' riempirighefattura fills DataGridView1 and the two summary grids from ContenutoDDT, and
' riempicampicliente fills text boxes and radio buttons from ClienteDDT. Both first find the DDT's
' ID with a parameterized query, then use that ID as the Fattura key; both share objConnection,
' opening it when closed and closing it before returning. On an error each jumps to errHandler,
' which closes open readers and the connection, shows a message and appends a line to Error.log in
' the startup folder. The other handlers enable buttons, show or hide the radio buttons, remove a
' percentage from an amount and cap the day in TextBox1 by the month in ComboBox9.
Imports System.Data.OleDb
Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row k of DataGridView1 gets reader columns 3, 4, 8 and 2 as text, then the rounded column 5,
    ''' column 4 times column 5, column 6 times 100, column 7 and a line total. Each row is then
    ''' added into the DataGridView2 row for its percentage and into the single DataGridView3 row.
    ''' Rows are written from index 0, so the grids are expected to be empty when this runs.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo errHandler
        Dim comand As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim k As Integer
        comand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comand.Connection = objConnection
        Dim MySqlFattura As String
        Dim UserIDCommand As OleDbCommand
        Dim IDReader As OleDbDataReader
        Dim Fattura As Integer
        MySqlFattura = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        UserIDCommand = New OleDbCommand(MySqlFattura, objConnection)
        UserIDCommand.Parameters.AddWithValue("@Numero", CDbl(ComboBox7.Text))
        UserIDCommand.Parameters.AddWithValue("@Anno", CDbl(ComboBox1.Text))
        ' If no DDT matches, Read returns False and reading column 0 raises an error, which sends
        ' control to errHandler. Combo box text that CDbl cannot convert also goes to errHandler.
        IDReader = UserIDCommand.ExecuteReader()
        IDReader.Read()
        Fattura = IDReader(0)
        IDReader.Close()
        ' The loop below reads exactly this many rows, so this count and the later SELECT must use
        ' the same Fattura filter.
        MySqlFattura = "SELECT count(*) FROM ContenutoDDT WHERE Fattura=" & Fattura & ""
        Dim cmd As OleDbCommand = New OleDbCommand(MySqlFattura, objConnection)
        Reader = cmd.ExecuteReader()
        Reader.Read()
        Dim numerorighe As Integer = Reader(0)
        Reader.Close()
        If numerorighe > 0 Then
            DataGridView1.Rows.Add(numerorighe)
            ' DataGridView2 gets one row per percentage bucket, indexes 0 to 3, chosen further
            ' down; DataGridView3 gets one row for the overall sums.
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)
            MySqlFattura = "SELECT * FROM ContenutoDDT WHERE Fattura=" & Fattura & ""
            Comand = New OleDbCommand(MySqlFattura, objConnection)
            Dim Read As OleDbDataReader
            Read = Comand.ExecuteReader()
            Dim Totale As Double
            Dim Totale2 As Double
            For k = 0 To numerorighe - 1
                Read.Read()
                DataGridView1.Rows(k).Cells(0).Value = Read(3).ToString
                DataGridView1.Rows(k).Cells(1).Value = Read(4).ToString
                DataGridView1.Rows(k).Cells(2).Value = Read(8).ToString
                DataGridView1.Rows(k).Cells(3).Value = Read(2).ToString
                Totale = Read(5).ToString
                ' AwayFromZero rounds midpoints up in size, so a stored 1.125 shows as 1.13.
                DataGridView1.Rows(k).Cells(4).Value = Math.Round(Totale, 2, MidpointRounding.AwayFromZero)
                Totale = Read(4) * Read(5)
                DataGridView1.Rows(k).Cells(5).Value = Math.Round(Totale, 2, MidpointRounding.AwayFromZero)
                If Read(6) = 0 Then
                    DataGridView1.Rows(k).Cells(6).Value = "0"
                Else
                    ' Column 6 is stored as a fraction and shown as a whole percentage, so a
                    ' stored 0.2 shows as 20; a zero is written as the text "0".
                    DataGridView1.Rows(k).Cells(6).Value = Read(6) * 100
                End If
                DataGridView1.Rows(k).Cells(7).Value = Read(7)
                Totale = (Read(4) * Read(5)) - Read(7) + ((Read(4) * Read(5)) - Read(7)) * Read(6)
                ' Any discount other than 0, one below 1 included, takes this branch.
                If DataGridView1.Rows(k).Cells(7).Value <> 0 Then
                    Dim importo As Double, percentuale As Object, sconto, sconto2 As Double, Iva As Integer, TotaleRiga As Object
                    importo = DataGridView1.Rows(k).Cells(4).Value
                    sconto2 = DataGridView1.Rows(k).Cells(7).Value
                    sconto = DataGridView1.Rows(k).Cells(1).Value
                    percentuale = DataGridView1.Rows(k).Cells(6).Value
                    ' percentuale holds either the text "0" or the number written above, and late
                    ' binding lets both compare with 0, 4, 10 and 20.
                    If percentuale = 0 Then
                        Iva = 0
                    ElseIf percentuale = 4 Then
                        Iva = 4
                    ElseIf percentuale = 10 Then
                        Iva = 10
                    ElseIf percentuale = 20 Then
                        Iva = 20
                    End If
                    Totale = Math.Round(importo * sconto - sconto2, 2, MidpointRounding.AwayFromZero)
                    Totale2 = Math.Round(Totale * Iva / 100, 2, MidpointRounding.AwayFromZero)
                    ' Applies the percentage to the amount after the discount. With price 10,
                    ' column-4 value 3, discount 6 and Iva 20: sconto2/sconto is 2, (10 - 2) * 20
                    ' / 100 = 1.6, (10 + 1.6) * 3 = 34.8, and minus 6 gives 28.8, which equals (3
                    ' * 10 - 6) * 1.2.
                    TotaleRiga = Math.Round(((importo + (importo - (sconto2 / sconto)) * Iva / 100) * sconto - sconto2), 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(k).Cells(8).Value = TotaleRiga
                Else
                    Dim Percentuale As Integer = 0
                    ' Cell 6 holds "0" for a zero rate, not "Esente", so that case and any
                    ' unmatched text keep the initial 0.
                    Dim casoconsconto = DataGridView1.Rows(k).Cells(6).Value.ToString
                    If casoconsconto = "Esente" Then
                        Percentuale = 0
                    ElseIf casoconsconto = "4" Then
                        Percentuale = 4
                    ElseIf casoconsconto = "10" Then
                        Percentuale = 10
                    ElseIf casoconsconto = "20" Then
                        Percentuale = 20
                    End If
                    ' With no discount, the total is the price plus its percentage, rounded, then
                    ' multiplied by column 4. A price of 12.50 at "10" gives 13.75, and a column-4
                    ' value of 4 gives 55.
                    DataGridView1.Rows(k).Cells(8).Value = Math.Round(((DataGridView1.Rows(k).Cells(4).Value + (DataGridView1.Rows(k).Cells(4).Value * (Percentuale / 100))) - DataGridView1.Rows(k).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(k).Cells(1).Value
                End If
                Dim casoconiva As String
                ' The bucket defaults to row 0 and is reset on every pass. "0" and any text other
                ' than "4", "10" or "20" land there together with "Esente".
                Dim rowindex As Integer = 0
                Dim PercentualeRiga As Integer
                casoconiva = DataGridView1.Rows(k).Cells(6).Value.ToString
                If casoconiva = "Esente" Then
                    rowindex = 0
                    PercentualeRiga = 0
                ElseIf casoconiva = "4" Then
                    rowindex = 1
                    PercentualeRiga = 4
                ElseIf casoconiva = "10" Then
                    rowindex = 2
                    PercentualeRiga = 10
                ElseIf casoconiva = "20" Then
                    rowindex = 3
                    PercentualeRiga = 20
                End If
                ' Each line adds its column-5 amount, its discount and its total into columns 0, 2
                ' and 3 of its bucket row; column 1 is not touched here.
                DataGridView2.Rows(rowindex).Cells(0).Value = (DataGridView2.Rows(rowindex).Cells(0).Value + DataGridView1.Rows(k).Cells(5).Value) * 1
                DataGridView2.Rows(rowindex).Cells(2).Value = DataGridView2.Rows(rowindex).Cells(2).Value + (DataGridView1.Rows(k).Cells(7).Value * 1)
                DataGridView2.Rows(rowindex).Cells(3).Value = (DataGridView2.Rows(rowindex).Cells(3).Value + DataGridView1.Rows(k).Cells(8).Value) * 1
                ' DataGridView3 row 0 keeps running sums across the loop: all discounts in column
                ' 0 and all line totals in column 1.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(k).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(k).Cells(8).Value * 1)
            Next
            Read.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & _
            "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        ' Without this Exit Sub the normal path would fall through into errHandler.
        Exit Sub
errHandler:
        ' An error can leave a reader open mid-read, so the handler closes any still-open reader
        ' before closing the shared connection.
        If IDReader IsNot Nothing AndAlso Not IDReader.IsClosed Then IDReader.Close()
        If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each entry is one line: day/month/year and hour:minute without zero padding, then
            ' the error number, Err.Erl, the form name and the description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & _
            "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Reads the ClienteDDT row for the DDT and copies its columns into text boxes. The SELECT
    ''' order differs from the text box order; for example Città, at index 6, goes to TextBox3. An
    ''' Intestazione of "R" checks RadioButton1, and any other value checks RadioButton2.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errHandler
        Dim comand As OleDbCommand
        comand = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comand.Connection = objConnection
        Dim MySqlFattura As String
        Dim UserIDCommand As OleDbCommand
        Dim IDReader As OleDbDataReader
        Dim Fattura As Integer
        MySqlFattura = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        UserIDCommand = New OleDbCommand(MySqlFattura, objConnection)
        UserIDCommand.Parameters.AddWithValue("@Numero", CDbl(ComboBox7.Text))
        UserIDCommand.Parameters.AddWithValue("@Anno", CDbl(ComboBox1.Text))
        IDReader = UserIDCommand.ExecuteReader()
        IDReader.Read()
        Fattura = IDReader(0)
        IDReader.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        MySqlFattura = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteDDT WHERE Fattura=" & Fattura & ""
        Dim cmd As OleDbCommand = New OleDbCommand(MySqlFattura, objConnection)
        Dim Read As OleDbDataReader
        Read = cmd.ExecuteReader()
        ' If no ClienteDDT row exists, Read returns False and the first column access raises an
        ' error, which errHandler handles.
        Read.Read()
        TextBox20.Text = Read(0).ToString
        TextBox19.Text = Read(1).ToString
        TextBox21.Text = Read(2).ToString
        TextBox3.Text = Read(6).ToString
        TextBox4.Text = Read(3).ToString
        TextBox5.Text = Read(4).ToString
        TextBox7.Text = Read(5).ToString
        TextBox18.Text = Read(9).ToString
        TextBox8.Text = Read(7).ToString
        TextBox9.Text = Read(8).ToString
        TextBox22.Text = Read(10).ToString
        If Read(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        Read.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & _
            "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
errHandler:
        If IDReader IsNot Nothing AndAlso Not IDReader.IsClosed Then IDReader.Close()
        If Read IsNot Nothing AndAlso Not Read.IsClosed Then Read.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & _
            "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Refreshes through riempidaticlienti, then enables Button6 only when DataGridView1 has rows
    ''' and ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Button3, which opens ModFornitore, can be used only while ComboBox8 has text.
    ''' </summary>
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox8.Text <> "" Then
            Button3.Enabled = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both TextChanged handlers recheck whether the radio buttons are shown after an edit.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        controlloradiobutton()
    End Sub
    ''' <summary>
    ''' Shows PictureBox3, Label29 and both radio buttons only when TextBox20, TextBox19 and
    ''' TextBox21 all have text. If TextBox20 has text but one of the other two is empty, it hides
    ''' them and checks RadioButton1; if TextBox20 is empty, it hides them and checks RadioButton2.
    ''' For example, "A", "B" and "" takes the second case.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf (TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "")) Then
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

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    ''' <summary>
    ''' Replaces the amount in TextBox12 with the amount before the percentage chosen in ComboBox3.
    ''' For example, 50 with "20" gives 50 / 1.2 = 41.666..., shown as 41.67. Text matching none of
    ''' the four cases leaves Percentuale at 0, so the amount is only rounded.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox12.Text = "" Then Exit Sub
        Dim Importo As Double = TextBox12.Text
        Dim casoconiva As String = ComboBox3.Text
        Dim Percentuale As Integer
        Select Case casoconiva
            Case "Esente"
                Percentuale = 0
            Case "4"
                Percentuale = 4
            Case "10"
                Percentuale = 10
            Case "20"
                Percentuale = 20
        End Select
        Dim Risultato As Double = Importo / (1 + (Percentuale / 100))
        Math.Round(Risultato, 2, MidpointRounding.AwayFromZero)
        TextBox12.Text = Math.Round(Risultato, 2, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModFornitore.Show()
    End Sub

    ''' <summary>
    ''' Caps the day in TextBox1 by the month number in ComboBox9: 30 for 4, 6, 9 and 11, 29 for 2,
    ''' and 31 otherwise, so month 4 with day 31 becomes 30. Setting TextBox1.Text raises this
    ''' handler again, which then finds the value within the limit and stops.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If (ComboBox9.Text = 11 Or ComboBox9.Text = 9 Or ComboBox9.Text = 4 Or ComboBox9.Text = 6) And TextBox1.Text <> "" Then
            If Me.TextBox1.Text > 30 Then Me.TextBox1.Text = 30
        ElseIf TextBox1.Text <> "" Then
            If ComboBox9.Text = 2 Then
                ' Int truncates before the check, so 29.5 is not above 29 and stays as typed.
                If Int(TextBox1.Text) > 29 Then Me.TextBox1.Text = 29
            Else
                If Me.TextBox1.Text > 31 Then Me.TextBox1.Text = 31
            End If
        End If
    End Sub

End Class
