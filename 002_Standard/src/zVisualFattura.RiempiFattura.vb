' Loads a saved invoice from MySQL into this form. Picking a month fills the list of invoice
' numbers through riempinumeri, and picking a number runs caricadatifattura. That calls
' riempifattura, which reads the header, the rates, the client and a note, and then
' riempirighefattura fills the line grid and adds per-rate and grand totals. An invoice is found
' by Numero, Anno and Numerazione, taken from ComboBox7, ComboBox1 and ComboBox11. All the methods
' share objConnection: each opens it when it is closed, and several close it on exit, so a caller
' re-opens it after a nested call.
Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Partial Public Class zVisualFattura
    Inherits Form

    ''' <summary>
    ''' Rebuilds the ComboBox7 list from the invoices matching the chosen year (ComboBox1), month
    ''' (ComboBox9) and numbering (ComboBox11). It runs a count first, then reads exactly that many
    ''' Numero values.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errorHandler
        Dim cmd As MySqlCommand
        Dim objCmd As New MySqlCommand

        ' The connection is shared at form level and may have been left closed by an earlier
        ' routine, so it is opened only when needed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmd.Connection = objConnection
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Fatture WHERE Anno=@Anno AND Mese=@Mese AND Numerazione =@Numerazione"
        cmd = New MySqlCommand(strSQL, objConnection)
        cmd.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        cmd.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        Dim rec As MySqlDataReader
        rec = cmd.ExecuteReader
        rec.Read()
        Dim conrecord As Integer
        conrecord = rec.Item(0)
        rec.Close()
        ComboBox7.Items.Clear()


        ' With no match the list stays empty and is disabled, with a message as its text, so no
        ' invoice can be picked.
        If conrecord <> 0 Then
            strSQL = "SELECT Numero FROM Fatture WHERE Anno=@Anno AND Mese=@Mese AND Numerazione =@Numerazione"
            Dim cmd4 As MySqlCommand
            cmd4 = New MySqlCommand(strSQL, objConnection)
            cmd4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            cmd4.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            cmd4.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
            Dim rec4 As MySqlDataReader
            rec4 = cmd4.ExecuteReader
            ' The loop is driven by the earlier count, not by the reader's Read result, so it
            ' assumes both queries see the same set of rows.
            For k = 0 To conrecord - 1
                rec4.Read()
                ComboBox7.Items.Add(rec4.Item(0))
            Next
            rec4.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' This label is reached both on an error and by falling through after success. On success
' Err.Number is 0 and nothing is shown or logged. On an error the Close above is skipped, so the
' connection, and with it any open reader, is closed here instead.
errorHandler:
        With Err()
            If .Number <> 0 Then
                If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
                MsgBox("Unexpected error" + .Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath + "\Error.log", (Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf))
            Else

            End If
        End With
    End Sub
    ''' <summary>
    ''' The placeholder text "Selezionare" is skipped, so only a real month choice clears the form
    ''' and reloads the numbers.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ' The box is enabled before reloading; riempinumeri disables it again if the month has
            ' no invoices.
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Clearing the items in riempinumeri can leave the text empty, and this check stops a load
        ' with no number chosen.
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub
    ''' <summary>
    ''' Loads the chosen invoice, then derives the paging values from the rows in DataGridView1 and
    ''' enables Button6.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()

        NumeroRighe = DataGridView1.RowCount
        ' At 20 rows per page, the -0.01 makes exact multiples land on the lower page count. 20
        ' rows gives Int(1 + 0.99) = 1, 21 rows gives Int(1 + 1.04) = 2, and 0 rows gives
        ' Int(0.99) = 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills the rate column (cell 1) of the first four DataGridView2 rows for invoice IDF and
    ''' passes the same four values to riempiiva. The connection is left open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim rec2 As MySqlDataReader = Nothing
        Try
            ' IDF is an Integer, so it is joined into the SQL text as a number.
            Dim strSQL2 = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            Dim cmd2 As New MySqlCommand(strSQL2, objConnection)
            rec2 = cmd2.ExecuteReader
            rec2.Read()
            DataGridView2.Rows(0).Cells(1).Value = rec2.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = rec2.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = rec2.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = rec2.Item(3) & "%"
            riempiiva(rec2.Item(0), rec2.Item(1), rec2.Item(2), rec2.Item(3))
            rec2.Close()
        Catch ex As Exception
            If rec2 IsNot Nothing Then rec2.Close()
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form, then reads the invoice header, the rates, the optional Table03 note, the
    ''' day, the client and the Table01 text, calling riempirighefattura for the lines. Each query
    ''' opens and closes its own reader before the next one starts.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errorHandler
        ' The clear must come first, because riempirighefattura adds its totals onto whatever
        ' values are already in the summary grids.
        cancellafattura()
        Dim cmd, cmd1, cmd2, cmd5, cmd6, cmd11 As MySqlCommand
        Dim objCmd As New MySqlCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmd.Connection = objConnection
        Dim strSQL As String
        Dim rec, rec5 As MySqlDataReader
        strSQL = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,IPC,MarchioCE FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        cmd5 = New MySqlCommand(strSQL, objConnection)
        cmd5.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd5.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)

        rec5 = cmd5.ExecuteReader
        rec5.Read()
        ComboBox4.Text = rec5.Item(0)
        TextBox15.Text = rec5.Item(1)
        TextBox16.Text = rec5.Item(2)
        TextBox17.Text = rec5.Item(3)

        ' The ARTIVA value is kept as a string. Later, a non-empty value decides whether the
        ' Table03 fields are shown.
        Dim MostraIVA As Object = rec5.Item(4).ToString
        ' IPC is compared with 1 and MarchioCE with the text "SI"; any other value leaves the
        ' matching check box unticked.
        If rec5.Item(5) = 1 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If

        If rec5.Item(6).ToString = "SI" Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        rec5.Close()

        ' The internal ID is needed because IvaFatture, Table03, ClienteFattura and Table01 are
        ' keyed by it, not by the invoice number.
        strSQL = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        Dim cmd12 = New MySqlCommand(strSQL, objConnection)
        cmd12.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd12.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd12.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        Dim rec12 As MySqlDataReader
        rec12 = cmd12.ExecuteReader
        rec12.Read()
        Dim IDF As Integer
        IDF = rec12.Item(0)
        rec12.Close()


        RiempicomboIVA(IDF)

        ' ComboBox6 and TextBox13 are made visible only when ARTIVA is not empty and a Table03 row
        ' exists for this ID.
        If MostraIVA <> "" Then
            strSQL = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & IDF & "'"
            Dim cmd9 As New MySqlCommand(strSQL, objConnection)
            Dim rec9 As MySqlDataReader
            rec9 = cmd9.ExecuteReader
            If rec9.Read() Then
                ComboBox6.Visible = True
                TextBox13.Visible = True
                TextBox13.Text = rec9.Item(1).ToString
                ComboBox6.Text = rec9.Item(0).ToString
            End If
            rec9.Close()
        End If
        ' These checks re-open the connection if an earlier step closed it, so the next query
        ' always runs on an open connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strSQL = "SELECT Giorno FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        cmd11 = New MySqlCommand(strSQL, objConnection)
        cmd11.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd11.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd11.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        Dim rec10 As MySqlDataReader
        rec10 = cmd11.ExecuteReader
        rec10.Read()
        ' GIORNO is a form-level value, so the invoice day stays set after this method returns.
        GIORNO = rec10.Item(0)
        rec10.Close()
        Dim indietrodicliente As Integer = 0
        strSQL = "SELECT RagSociale,Cognome,Nome FROM ClienteFattura WHERE Fattura=" & IDF & ""
        cmd1 = New MySqlCommand(strSQL, objConnection)
        Dim rec7 As MySqlDataReader


        rec7 = cmd1.ExecuteReader

        rec7.Read()
        ' Builds the text to select in ComboBox8. With company name "Rossi Srl", surname "Bianchi"
        ' and name "Anna" this gives "Rossi Srl (Bianchi Anna)". With no company name it gives
        ' "Bianchi Anna". Otherwise it uses the company name alone.
        If rec7.Item(0).ToString <> "" And rec7.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = rec7.Item(0).ToString + " (" + rec7.Item(1).ToString + " " + rec7.Item(2).ToString + ")"
        ElseIf rec7.Item(0).ToString = "" And rec7.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = rec7.Item(1).ToString + " " + rec7.Item(2).ToString
        Else
            ComboBox8.SelectedItem = rec7.Item(0).ToString
        End If
        rec7.Close()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The columns are read by position. Index 3 (Via) goes to TextBox5, 4 (N) to TextBox4, 5
        ' (CAP) to TextBox3, and 10 (Provincia) to TextBox22.
        strSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & IDF & ""

        cmd = New MySqlCommand(strSQL, objConnection)


        rec = cmd.ExecuteReader
        rec.Read()
        TextBox20.Text = rec.Item(0).ToString
        TextBox19.Text = rec.Item(1).ToString
        TextBox21.Text = rec.Item(2).ToString
        TextBox3.Text = rec.Item(5).ToString
        TextBox4.Text = rec.Item(4).ToString
        TextBox5.Text = rec.Item(3).ToString
        TextBox7.Text = rec.Item(6).ToString
        TextBox18.Text = rec.Item(7).ToString

        TextBox8.Text = rec.Item(8).ToString
        TextBox9.Text = rec.Item(9).ToString
        TextBox22.Text = rec.Item(10).ToString
        rec.Close()
        indietrodicliente = 1
        ' The flag is set to 1 just above, so riempicampicliente runs each time, after the client
        ' text boxes are filled.
        If indietrodicliente = 1 Then
            riempicampicliente()
        End If
        ' riempirighefattura closes the shared connection before it returns, which is why the
        ' connection is re-opened right after this call.
        riempirighefattura()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim contatore As Integer
        ' COUNT(CampoA2) counts only non-null values, so TextBox23 is filled only when at least
        ' one row has a value; the first row read is the one shown.
        strSQL = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & IDF & "'"
        cmd2 = New MySqlCommand(strSQL, objConnection)
        Dim rec3 As MySqlDataReader
        rec3 = cmd2.ExecuteReader
        rec3.Read()
        contatore = rec3.Item(0)
        rec3.Close()
        If contatore > 0 Then
            strSQL = "SELECT CampoA2 FROM Table01 WHERE CampoA1='" & IDF & "'"
            cmd6 = New MySqlCommand(strSQL, objConnection)
            Dim rec4 As MySqlDataReader
            rec4 = cmd6.ExecuteReader
            rec4.Read()
            TextBox23.Text = rec4.Item(0).ToString
            rec4.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' An error in any query above jumps here, skipping the remaining steps, so the form may be only
' partly filled.
errorHandler:
        With Err()
            If .Number <> 0 Then
                If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
                MsgBox("Unexpected error" + .Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath + "\Error.log", (Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf))
            Else

            End If
        End With
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with one row per ContenutoFattura line of the chosen invoice. It also
    ''' adds to the per-rate totals in the first four rows of DataGridView2 and the grand totals in
    ''' row 0 of DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim cmd, cmd2 As MySqlCommand
        Dim IDfattura As Integer
        Dim ScontoRiga As Double = 0
        On Error GoTo errorHandler
        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCmd.Connection = objConnection
        Dim strSQL As String
        Dim rec, rec2 As MySqlDataReader
        ' This looks the ID up again from the combo boxes, so it works on its own as well as when
        ' called from riempifattura.
        strSQL = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione)"
        cmd2 = New MySqlCommand(strSQL, objConnection)
        cmd2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd2.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        rec2 = cmd2.ExecuteReader
        rec2.Read()
        IDfattura = rec2.Item(0)
        rec2.Close()

        strSQL = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" + IDfattura.ToString + ""
        cmd = New MySqlCommand(strSQL, objConnection)
        rec = cmd.ExecuteReader
        rec.Read()
        Dim contafarmaci As Integer
        contafarmaci = rec.Item(0)
        rec.Close()

        If contafarmaci > 0 Then

            ' Rows are added only when the invoice has lines.
            DataGridView1.Rows.Add(contafarmaci)

            strSQL = "SELECT * FROM ContenutoFattura WHERE Fattura=" + IDfattura.ToString + ""
            Dim cmd1 As New MySqlCommand(strSQL, objConnection)
            Dim rec1 As MySqlDataReader
            rec1 = cmd1.ExecuteReader()

            ' Fields are read by position in SELECT *, so the column order of ContenutoFattura
            ' must stay as it is. Field 4 is the quantity, 9 the unit price, 6 the rate as a
            ' fraction, and 7 the amount taken off.
            For k = 0 To contafarmaci - 1
                rec1.Read()
                DataGridView1.Rows(k).Cells(0).Value = rec1.Item(3).ToString
                DataGridView1.Rows(k).Cells(1).Value = rec1.Item(4).ToString
                DataGridView1.Rows(k).Cells(2).Value = rec1.Item(8).ToString
                DataGridView1.Rows(k).Cells(3).Value = rec1.Item(2).ToString
                Dim PAR As Double = rec1.Item(9).ToString
                Dim PAR2 As Double = rec1.Item(9).ToString
                ' Cell 4 holds the unit price rounded to 2 places. Cell 5 holds quantity times
                ' unit price: for example 3 × 10.005 = 30.015, shown as 30.02 with away-from-zero
                ' rounding.
                DataGridView1.Rows(k).Cells(4).Value = Math.Round(PAR, 2, MidpointRounding.AwayFromZero)
                PAR = rec1.Item(4) * rec1.Item(9)
                DataGridView1.Rows(k).Cells(5).Value = Math.Round(PAR, 2, MidpointRounding.AwayFromZero)
                ' The rate is stored as a fraction and shown as a percentage, so 0.22 becomes 22.
                ' ScontoRiga keeps the fraction for the total below.
                If rec1.Item(6) = 0 Then
                    DataGridView1.Rows(k).Cells(6).Value = "0"
                    ScontoRiga = 0
                Else
                    DataGridView1.Rows(k).Cells(6).Value = rec1.Item(6) * 100
                    ScontoRiga = rec1.Item(6)
                End If

                DataGridView1.Rows(k).Cells(7).Value = rec1.Item(7)
                PAR = rec1.Item(4) * rec1.Item(5) - rec1.Item(7) + (rec1.Item(4) * rec1.Item(5) - rec1.Item(7)) * rec1.Item(6)
                ' When an amount is taken off, cell 8 becomes (price × quantity − amount) × (1 +
                ' rate/100). For price 10, quantity 2, amount 4 and rate 22: (10 + (10 − 2) ×
                ' 0.22) × 2 − 4 = 19.52, which is the same as 16 × 1.22.
                If CDbl(DataGridView1.Rows(k).Cells(7).Value) <> 0 Then

                    Dim PrezzoArticolo As Double
                    Dim PrezzoSconto As Double
                    Dim Quantita As Double
                    Dim ScontoR As Integer
                    PrezzoArticolo = PAR2
                    PrezzoSconto = DataGridView1.Rows(k).Cells(7).Value
                    Quantita = DataGridView1.Rows(k).Cells(1).Value
                    ' Assigning to an Integer rounds the percentage. For example 0.22 × 100 gives
                    ' 22.000000000000004 as a Double, which becomes 22.
                    ScontoR = ScontoRiga * 100
                    Dim PS = Math.Round(PrezzoArticolo * Quantita - PrezzoSconto, 2, MidpointRounding.AwayFromZero)
                    Dim SF = Math.Round(PS * ScontoR / 100, 2, MidpointRounding.AwayFromZero)
                    Dim PA As Object = Math.Round((PrezzoArticolo + (PrezzoArticolo - PrezzoSconto / Quantita) * ScontoR / 100) * Quantita - PrezzoSconto, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(k).Cells(8).Value = PA


                Else
                    ' With nothing taken off, the unit price plus its rate is rounded first and
                    ' then multiplied by the quantity. Price 10.05 at 22 gives 12.261, rounded to
                    ' 12.26, and times 3 gives 36.78.
                    Dim Valore As Integer = ScontoRiga * 100
                    DataGridView1.Rows(k).Cells(8).Value = Math.Round(PAR2 + (PAR2 * (Valore / 100)) - DataGridView1.Rows(k).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(k).Cells(1).Value

                End If

                ' The row's rate text is matched against FIVA1 to FIVA4 to pick a DataGridView2
                ' row. A rate that matches none of them keeps the default of 0 and is added to the
                ' first row.
                Dim Contatore2 As Integer = 0
                Dim IvaR As String = DataGridView1.Rows(k).Cells(6).Value.ToString
                Dim IvaDa As Integer
                If IvaR = FIVA1 Then
                    Contatore2 = 0
                    IvaDa = FIVA1
                ElseIf IvaR = FIVA2 Then
                    Contatore2 = 1
                    IvaDa = FIVA2
                ElseIf IvaR = FIVA3 Then
                    Contatore2 = 2
                    IvaDa = FIVA3
                ElseIf IvaR = FIVA4 Then
                    Contatore2 = 3
                    IvaDa = FIVA4
                End If


                ' Each line adds its cell 5 amount, cell 7 amount taken off and cell 8 total to
                ' the matching rate row. DataGridView3 collects the amount taken off and the
                ' overall total.
                DataGridView2.Rows(Contatore2).Cells(0).Value = (DataGridView2.Rows(Contatore2).Cells(0).Value + DataGridView1.Rows(k).Cells(5).Value) * 1
                DataGridView2.Rows(Contatore2).Cells(2).Value = DataGridView2.Rows(Contatore2).Cells(2).Value + DataGridView1.Rows(k).Cells(7).Value * 1
                DataGridView2.Rows(Contatore2).Cells(3).Value = (DataGridView2.Rows(Contatore2).Cells(3).Value + DataGridView1.Rows(k).Cells(8).Value) * 1

                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(k).Cells(7).Value * 1
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(k).Cells(8).Value * 1


                ' Runs once per line, after its totals have been added.
                sistemadecimaliLOAD(k)
            Next
            rec1.Close()


        End If

        ' The shared connection is closed on exit, so callers that run more queries afterwards
        ' must re-open it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' An error here is reported and logged inside this method, with the connection closed.
' riempifattura then goes on, re-opening the connection for its Table01 query.
errorHandler:
        With Err()
            If .Number <> 0 Then
                If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
                MsgBox("Unexpected error" + .Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath + "\Error.log", (Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf))
            Else

            End If
        End With
    End Sub
End Class
