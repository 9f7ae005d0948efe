' Loads a saved quote into the form: choosing a month lists that period's quote numbers, and
' picking a number fills the header fields, customer fields, VAT grid and line grid from MySQL.
' Control runs from ComboBox9 to riempinumeri, then from ComboBox7 through caricadatifattura to
' riempifattura, which calls RiempicomboIVA, riempicampicliente and riempirighefattura in that
' order. Every method that queries shares objConnection and opens it if it is closed, while
' riempinumeri, riempifattura and riempirighefattura close it on exit, so a caller must reopen it
' before querying again. A quote is found by Numero and Anno, and its ID then keys the related
' tables.
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ComboBox7 with the Numero of every quote for the year in ComboBox1 and the month in
    ''' ComboBox9. It first counts the rows, then reads exactly that many numbers.
    ''' </summary>
    Private Sub riempinumeri()
        ' Any runtime error jumps to errHandler. The normal path also falls through to that label,
        ' where Err.Number is zero and nothing happens.
        On Error GoTo errHandler


        Dim ConQuery As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ConQuery.Connection = objConnection

        Dim sQuery As String
        sQuery = "SELECT count(*) FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
        Dim Command As MySql.Data.MySqlClient.MySqlCommand
        Command = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Command.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Command.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim DataReader As MySql.Data.MySqlClient.MySqlDataReader
        DataReader = Command.ExecuteReader

        DataReader.Read()
        ' With no matching quotes, count(*) still returns one row holding 0, so this read always
        ' finds a value.
        Dim num As Integer = DataReader(0)
        DataReader.Close()
        ' The list is emptied before the count is checked, so a month with no quotes leaves no
        ' numbers from an earlier month.
        ComboBox7.Items.Clear()
        If num <> 0 Then
            sQuery = "SELECT Numero FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
            Dim Comando As MySql.Data.MySqlClient.MySqlCommand
            Comando = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            Comando.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Comando.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
            objReader = Comando.ExecuteReader
            ' The loop reads exactly num rows, the count from the first query, instead of reading
            ' until the reader runs out.
            For i As Integer = 0 To num - 1
                objReader.Read()
                ComboBox7.Items.Add(objReader(0))
            Next
            objReader.Close()
            ' Setting Text leaves SelectedIndex at -1, so ComboBox7_SelectedIndexChanged loads
            ' nothing until the user picks a number.
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ' The list is disabled when empty, even though the month handler enables it just
            ' before calling this method.
            ComboBox7.Text = "Nessun Preventivo"
            ComboBox7.Enabled = False
        End If


        ' This close runs only on success. On an error the handler below closes the connection
        ' instead.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
errHandler:
        ' The message shows the error number. The log line records the date, the hour and minute,
        ' the error number, Err.Erl, the form name and the description, and goes to Error.log in
        ' the application's startup folder.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' The placeholder text "Selezionare" is skipped, so only a real month refreshes the number
        ' list and clears the loaded quote.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Clearing or refilling ComboBox7 can raise this event with SelectedIndex -1. The guard
        ' stops a load with no quote chosen.
        If ComboBox7.SelectedIndex <> -1 Then
            caricadatifattura()
        End If
    End Sub

    ''' <summary>
    ''' Fills the form for the chosen quote, then works out the row and page counts used later.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, and there is always at least one page. For 20 rows: Int(1 + 1 -
        ' 0.01) = Int(1.99) = 1. For 21 rows: Int(1 + 1.05 - 0.01) = Int(2.04) = 2. For 0 rows:
        ' Int(0.99), which also gives 1 after the 1 is added, since 1 + 0 - 0.01 = 0.99 truncates
        ' to 0 only before adding, so the stored result is Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Puts the four VAT rates saved with quote IDF into column 1 of DataGridView2's first four
    ''' rows, with "%" added, and passes them to riempiiva. The connection is left open.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim si As Object
        Dim CommandX As MySql.Data.MySqlClient.MySqlCommand
        Dim DataReaderX As MySql.Data.MySqlClient.MySqlDataReader
        ' If the rate row is missing, Read returns False, indexing the reader throws, and the
        ' Catch block falls back to the default rates FIVA1 to FIVA4.
        Try
            si = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            CommandX = New MySql.Data.MySqlClient.MySqlCommand(si, objConnection)
            DataReaderX = CommandX.ExecuteReader
            DataReaderX.Read()
            DataGridView2.Rows(0).Cells(1).Value = DataReaderX(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = DataReaderX(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = DataReaderX(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = DataReaderX(3) & "%"
            riempiiva(DataReaderX(0), DataReaderX(1), DataReaderX(2), DataReaderX(3))
            DataReaderX.Close()
        Catch ex As Exception
            ' The reader may not exist or may already be closed, depending on where the exception
            ' was raised. It must be closed before the connection can run another command.
            If DataReaderX IsNot Nothing AndAlso Not DataReaderX.IsClosed Then DataReaderX.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the header, VAT rates, customer, lines and the Table01 value for the quote with number
    ''' ComboBox7 and year ComboBox1. The month is not part of this lookup.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errHandler
        Dim x As Integer

        ' The existing quote is cleared first, because the line and total grids are filled by
        ' adding to whatever values they already hold.
        cancellafattura()

        Dim ConQuery As New MySql.Data.MySqlClient.MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ConQuery.Connection = objConnection

        Dim sQuery As String
        sQuery = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim Command2 As MySql.Data.MySqlClient.MySqlCommand
        Command2 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Command2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim DataReader2 As MySql.Data.MySqlClient.MySqlDataReader
        DataReader2 = Command2.ExecuteReader
        DataReader2.Read()
        ComboBox4.Text = DataReader2(0)
        TextBox15.Text = DataReader2(1)
        TextBox16.Text = DataReader2(2)
        TextBox17.Text = DataReader2(3)
        ' ARTIVA is read as text, so a NULL column becomes an empty string. That empty value skips
        ' the Giorno lookup below.
        ARTIVA = DataReader2(4).ToString
        DataReader2.Close()


        Dim IDF As Integer
        sQuery = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim Command5 As MySql.Data.MySqlClient.MySqlCommand
        Command5 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Command5.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim DataReader5 As MySql.Data.MySqlClient.MySqlDataReader
        DataReader5 = Command5.ExecuteReader
        DataReader5.Read()
        IDF = DataReader5(0)
        DataReader5.Close()

        ' RiempicomboIVA must run before riempirighefattura, which compares each line's rate with
        ' FIVA1 to FIVA4.
        RiempicomboIVA(IDF)

        If ARTIVA <> "" Then
            ' This check is needed because the connection can be closed at this point, depending
            ' on the state RiempicomboIVA leaves behind.
            If (objConnection.State = ConnectionState.Closed) Then
                objConnection.Open()
            End If
            sQuery = "SELECT Giorno FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
            Dim Command7 As MySql.Data.MySqlClient.MySqlCommand
            Command7 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            Command7.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            Command7.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim DataReader7 As MySql.Data.MySqlClient.MySqlDataReader
            DataReader7 = Command7.ExecuteReader
            DataReader7.Read()
            GIORNO = DataReader7(0)
            DataReader7.Close()
        End If

        x = 0
        '''Sistemazione valori a video della fattura
        sQuery = "SELECT RagSociale,Cognome,Nome FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        Dim Command3 As MySql.Data.MySqlClient.MySqlCommand
        Command3 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Dim DataReader3 As MySql.Data.MySqlClient.MySqlDataReader
        DataReader3 = Command3.ExecuteReader
        DataReader3.Read()
        ' Builds the display text that selects the customer in ComboBox8. With company A, surname
        ' B and first name C the text is "A (B C)". With no company it is "B C". Otherwise it is
        ' just A. The selection only takes effect if an equal item is already in the list.
        If (DataReader3(0).ToString <> "") And (DataReader3(1).ToString <> "") Then
            ComboBox8.SelectedItem = DataReader3(0).ToString & " (" & DataReader3(1).ToString & " " & DataReader3(2).ToString & ")"
        ElseIf (DataReader3(0).ToString = "") And (DataReader3(1).ToString <> "") Then
            ComboBox8.SelectedItem = DataReader3(1).ToString & " " & DataReader3(2).ToString
        Else
            ComboBox8.SelectedItem = DataReader3(0).ToString
        End If
        DataReader3.Close()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        sQuery = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        Dim Comando As MySql.Data.MySqlClient.MySqlCommand
        Comando = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        objReader = Comando.ExecuteReader
        objReader.Read()
        ' The columns are taken by position from the query above: 0 company, 1 surname, 2 first
        ' name, 5 CAP, 4 N, 3 Via, 6 Città, 7 Piva, 8 CF, 9 Stato, 10 Provincia.
        TextBox20.Text = objReader(0).ToString
        TextBox19.Text = objReader(1).ToString
        TextBox21.Text = objReader(2).ToString
        TextBox3.Text = objReader(5).ToString
        TextBox4.Text = objReader(4).ToString
        TextBox5.Text = objReader(3).ToString
        TextBox7.Text = objReader(6).ToString
        TextBox18.Text = objReader(7).ToString
        TextBox8.Text = objReader(8).ToString
        TextBox9.Text = objReader(9).ToString
        TextBox22.Text = objReader(10).ToString
        objReader.Close()
        x = 1
        If x = 1 Then
            riempicampicliente()
        End If


        ' riempirighefattura closes the connection when it finishes, which is why the connection
        ' is reopened right after it.
        riempirighefattura()


        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' In this query IDF is compared as a quoted string against CampoA5. Only the first CampoA6
        ' found is shown, and only when the count is above zero.
        sQuery = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & IDF & "'"
        Dim CommandE As MySql.Data.MySqlClient.MySqlCommand
        CommandE = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Dim DataReaderE As MySql.Data.MySqlClient.MySqlDataReader
        DataReaderE = CommandE.ExecuteReader
        DataReaderE.Read()
        Dim T1 As Integer = DataReaderE(0)
        DataReaderE.Close()
        If T1 > 0 Then
            sQuery = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & IDF & "'"
            Dim CommandT As MySql.Data.MySqlClient.MySqlCommand
            CommandT = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
            Dim DataReaderT As MySql.Data.MySqlClient.MySqlDataReader
            DataReaderT = CommandT.ExecuteReader
            DataReaderT.Read()
            TextBox23.Text = DataReaderT(0).ToString
            DataReaderT.Close()
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
errHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with one row per saved line of the current quote. It also adds each
    ''' line's amounts to the DataGridView2 row for its rate and to the single totals row of
    ''' DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim y As Integer
        Dim sconto As Double = 0

        On Error GoTo errHandler

        Dim ConQuery As New MySql.Data.MySqlClient.MySqlCommand
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ConQuery.Connection = objConnection

        Dim IDF As Integer
        Dim sQuery As String
        ' The quote ID is looked up again from ComboBox7 and ComboBox1, so this method depends
        ' only on those two selections.
        sQuery = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim Command4 As MySql.Data.MySqlClient.MySqlCommand
        Command4 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Command4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Command4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim DataReader4 As MySql.Data.MySqlClient.MySqlDataReader
        DataReader4 = Command4.ExecuteReader
        DataReader4.Read()
        IDF = DataReader4(0)
        DataReader4.Close()

        sQuery = "SELECT count(*) FROM ContenutoPreventivo WHERE Fattura=" & IDF & ""
        Dim Command2 As MySql.Data.MySqlClient.MySqlCommand
        Command2 = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Dim DataReader2 As MySql.Data.MySqlClient.MySqlDataReader
        DataReader2 = Command2.ExecuteReader
        DataReader2.Read()
        Dim ctotale As Integer = DataReader2(0)
        ' Rows.Add(count) creates blank rows that the loop then fills by index. A count of zero
        ' adds no rows.
        If ctotale > 0 Then DataGridView1.Rows.Add(ctotale)
        DataReader2.Close()

        ' SELECT * is read by column index, so a change in the column order of ContenutoPreventivo
        ' shifts every cell below. Row indexes 0 to ctotale-1 assume the grid had no data rows
        ' before Rows.Add.
        sQuery = "SELECT * FROM ContenutoPreventivo WHERE Fattura=" & IDF & ""
        Dim Command As MySql.Data.MySqlClient.MySqlCommand
        Command = New MySql.Data.MySqlClient.MySqlCommand(sQuery, objConnection)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        objReader = Command.ExecuteReader
        For i As Integer = 0 To ctotale - 1
            Dim qt As Double
            Dim art As Double
            Dim siva As Double
            Dim iva As Integer
            Dim r As Integer
            Dim Sarti As Double
            Dim Imposta As Double
            Dim Sdifferenza As Double
            Dim SImposta As Double
            Dim SSarti As Double
            Dim Simportoart As Double
            Dim importoart As Double
            Dim NRigaIva As Integer
            Dim importo As Double


            objReader.Read()
            DataGridView1.Rows(i).Cells(0).Value = objReader(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = objReader(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = objReader(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = objReader(2).ToString
            ' Column 10 is the unit price. Cell 4 holds it rounded, and cell 5 holds quantity
            ' (column 4) times price, rounded to 2 decimals.
            art = objReader(10).ToString
            siva = art
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(art, 2, MidpointRounding.AwayFromZero)
            art = objReader(4) * objReader(10)
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(art, 2, MidpointRounding.AwayFromZero)
            ' Column 6 is stored as a fraction. Cell 6 shows it times 100, and that is the value
            ' matched against FIVA1 to FIVA4 below.
            If objReader(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                sconto = 0
            Else
                DataGridView1.Rows(i).Cells(6).Value = objReader(6) * 100
                sconto = objReader(6)
            End If
            DataGridView1.Rows(i).Cells(7).Value = objReader(7)
            art = objReader(4) * objReader(5) - objReader(7) + ((objReader(4) * objReader(5) - objReader(7)) * objReader(6))

            ' When cell 7 holds an amount, it is taken from the line total before the rate is
            ' applied. Cell 8 is then (qty × price − cell7) × (1 + rate/100), rounded once at the
            ' end. For price 10, qty 3, cell7 6 and rate 22: 10 + (10 − 2) × 0.22 = 11.76, then
            ' 11.76 × 3 − 6 = 29.28.
            If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then

                Simportoart = siva
                Sarti = DataGridView1.Rows(i).Cells(7).Value
                SSarti = DataGridView1.Rows(i).Cells(1).Value
                ' Assigning to an Integer rounds, so a fractional percentage becomes a whole
                ' number before it is used.
                y = sconto * 100
                importoart = Math.Round(Simportoart * SSarti - Sarti, 2, MidpointRounding.AwayFromZero)
                Imposta = Math.Round((importoart * y) / 100, 2, MidpointRounding.AwayFromZero)
                Sdifferenza = Simportoart + ((Simportoart - Sarti / SSarti) * y) / 100
                SImposta = Sdifferenza * SSarti - Sarti

                DataGridView1.Rows(i).Cells(8).Value = Math.Round(SImposta, 2, MidpointRounding.AwayFromZero)
            Else
                r = sconto * 100
                ' When there is no cell 7 amount, the per-unit gross is rounded first and then
                ' multiplied by quantity. For price 10, rate 22 and qty 3: 12.2 × 3 = 36.6.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round(siva + (siva * (r / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value

            End If

            ' iva is reset on every line, so a line whose cell 6 matches none of FIVA1 to FIVA4 is
            ' added to row 0 and not to the previous line's row.
            iva = 0


            Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                Case FIVA1
                    iva = 0
                    NRigaIva = FIVA1
                Case FIVA2
                    iva = 1
                    NRigaIva = FIVA2
                Case FIVA3
                    iva = 2
                    NRigaIva = FIVA3
                Case FIVA4
                    iva = 3
                    NRigaIva = FIVA4
            End Select
            ' Each rate row keeps running sums across lines: column 0 sums cell 5, column 2 sums
            ' cell 7, and column 3 sums cell 8.
            DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(iva).Cells(2).Value = (DataGridView2.Rows(iva).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value) * 1
            DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1
            ' sistemadecimaliLOAD runs after the totals are updated, so the sums use the values
            ' this loop wrote.
            sistemadecimaliLOAD(i)
        Next
        objReader.Close()

        ' This close runs only on success. The handler below closes the connection when an error
        ' occurs.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
errHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
End Class
