' Loads a stored invoice from the FattureR tables into the form. Choosing a month lists the
' invoice numbers of that year and month whose Numerazione is empty, and choosing a number fills
' the header, client, rate and line grids. Control runs from ComboBox9_SelectedIndexChanged to
' riempinumeri, and from ComboBox7_SelectedIndexChanged through caricadatifattura to
' riempifattura, which calls RiempicomboIVA before riempirighefattura so that rows 0 to 3 of
' DataGridView2 hold their rates before line totals are added to them. The methods share
' objConnection: each opens it when it is closed, and riempinumeri, riempifattura and
' riempirighefattura close it on the way out, so any step that follows reopens it itself.
Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the Giorno column of the loaded invoice in riempifattura.
    ''' </summary>
    Dim GIORNO As Integer
    ''' <summary>
    ''' FIVA1 to FIVA4 give the rates shown when no IvaFattureR row can be read, and
    ''' riempirighefattura checks each line's rate against them in this order to choose rows 0 to 3
    ''' of DataGridView2.
    ''' </summary>
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer

    ''' <summary>
    ''' Lists in ComboBox7 the numbers of the invoices for the year in ComboBox1 and the month in
    ''' ComboBox9; a non-numeric year or month makes CInt fail and ends in the error handler.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo ERR
        Dim cmd As New System.Data.OleDb.OleDbCommand
        Dim dbreader As System.Data.OleDb.OleDbDataReader
        Dim dbreader2 As System.Data.OleDb.OleDbDataReader
        Dim dbreader3 As System.Data.OleDb.OleDbDataReader
        Dim nfatture As Integer

        Dim comm As System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection

        ' The count and the number list use the same filter, and the loop below reads exactly that
        ' many rows, so the two queries must agree.
        comm = New System.Data.OleDb.OleDbCommand("SELECT count(*) FROM FattureR WHERE Anno=? AND Mese=? AND Numerazione=''", objConnection)
        comm.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        comm.Parameters.AddWithValue("?", CInt(ComboBox9.Text))

        dbreader = comm.ExecuteReader
        dbreader.Read()
        nfatture = dbreader(0)
        dbreader.Close()
        ' Old numbers are cleared first so that a month with no invoices leaves the list empty.
        ComboBox7.Items.Clear()
        If nfatture <> 0 Then

            comm = New System.Data.OleDb.OleDbCommand("SELECT Numero FROM FattureR WHERE Anno=? AND Mese=? AND Numerazione=''", objConnection)
            comm.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            comm.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            dbreader2 = comm.ExecuteReader

            Dim conto As Integer
            For conto = 0 To nfatture - 1
                dbreader2.Read()
                ComboBox7.Items.Add(dbreader2(0))

            Next

            dbreader2.Close()
            If ComboBox9.Enabled = True Then
                ' Setting SelectedIndex raises ComboBox7_SelectedIndexChanged, which loads the
                ' first invoice at once; that load can close the connection, so the state is
                ' checked again below before closing.
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        GoTo FINE
' Shared error path: it closes the connection, shows the error number and appends a line to
' Error.log in the startup folder; hour and minute are not zero-padded, so 9:05 is written as 9:5.
Err:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim pathfile As String
        pathfile = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(pathfile, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
FINE:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Swallowing every key means the text can change only by picking an item from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the loaded invoice first, then refills the numbers unless the placeholder
    ''' "Selezionare" is shown.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If
        If ComboBox9.Text <> "Selezionare" Then

            ComboBox7.Enabled = True

            cancellafattura()

            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Loads the chosen invoice and then enables ComboBox8 and calls controlloradiobutton, so those
    ''' steps see the data that has just been loaded.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        caricadatifattura()

        ComboBox8.Enabled = True

        controlloradiobutton()

    End Sub

    Private Sub caricadatifattura()

        riempifattura()

        NumeroRighe = DataGridView1.RowCount

        ' Uses 20 rows per page and rounds down: 20 rows give Int(1.99) = 1 page, 21 rows give
        ' Int(2.04) = 2, 40 give Int(2.99) = 2 and 0 rows give Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True

    End Sub

    ''' <summary>
    ''' Fills the header, rate grid, client fields and line grid for the invoice with number
    ''' ComboBox7 and year ComboBox1; the month is not part of the filter, so number and year
    ''' together pick the row.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo ERR

        ' cancella fattura
        cancellafattura()

        Dim cmd As New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection

        Dim dbreader2, dbreader5, dbreader6, dbreader7, dbreader8 As System.Data.OleDb.OleDbDataReader
        Dim comm2, comm5, comm8, comm6, comm7 As System.Data.OleDb.OleDbCommand
        Dim inizio, IDF As Integer
        Dim sql As String

        ComboBox1.Enabled = True


        ' Columns 0 to 3 are assigned straight to Text, so a null in them ends in the error
        ' handler, while NumeroRBis goes through ToString and shows as empty.
        sql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione='')"
        comm6 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        comm6.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm6.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dbreader6 = comm6.ExecuteReader
        dbreader6.Read()
        ComboBox4.Text = dbreader6(0)
        TextBox15.Text = dbreader6(1)
        TextBox16.Text = dbreader6(2)
        TextBox17.Text = dbreader6(3)
        TextBox24.Text = dbreader6(5).ToString
        Dim ARTIVA2
        ARTIVA2 = dbreader6(4).ToString
        dbreader6.Close()

        ' The invoice ID keys the client, rate and line tables read later on.
        sql = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione='')"
        comm7 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        comm7.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm7.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dbreader7 = comm7.ExecuteReader
        dbreader7.Read()
        Dim IDfattura As Integer
        IDfattura = dbreader7(0)
        dbreader7.Close()

        RiempicomboIVA(IDfattura)


        ' RiempicomboIVA and what it calls may leave the connection closed, so it is reopened
        ' before the next query.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT Giorno FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione='')"
        comm8 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        comm8.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm8.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dbreader8 = comm8.ExecuteReader
        dbreader8.Read()
        GIORNO = dbreader8(0)
        dbreader8.Close()

        inizio = 0
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDfattura & ""
        comm2 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        dbreader2 = comm2.ExecuteReader
        dbreader2.Read()
        ' With an empty RagSociale the item is "Cognome Nome"; otherwise it is "RagSociale
        ' (Cognome Nome)", for example A with B and C gives "A (B C)".
        If dbreader2(0).ToString = "" Then
            ComboBox8.SelectedItem = dbreader2(1).ToString & " " & dbreader2(2).ToString
        Else
            ComboBox8.SelectedItem = dbreader2(0).ToString & " (" & dbreader2(1).ToString & " " & dbreader2(2).ToString & ")"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The same client row is read again to fill the text boxes; the indexes follow the SELECT
        ' order, for example 6 is Città and 9 is Stato.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & IDfattura & ""
        comm5 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        dbreader5 = comm5.ExecuteReader
        dbreader5.Read()

        TextBox20.Text = dbreader5(0).ToString
        TextBox19.Text = dbreader5(1).ToString
        TextBox21.Text = dbreader5(2).ToString
        TextBox3.Text = dbreader5(6).ToString
        TextBox4.Text = dbreader5(3).ToString
        TextBox5.Text = dbreader5(4).ToString
        TextBox7.Text = dbreader5(5).ToString
        TextBox18.Text = dbreader5(9).ToString
        TextBox8.Text = dbreader5(7).ToString
        TextBox9.Text = dbreader5(8).ToString
        TextBox22.Text = dbreader5(10).ToString


        dbreader5.Close()

        ' Reaching this point means no error occurred, and inizio is always 1 here, so
        ' riempicampicliente runs on every load that gets this far.
        inizio = 1

        dbreader2.Close()
        If inizio = 1 Then


            riempicampicliente()
        End If


        riempirighefattura()

        ' Whatever state the earlier calls left, the connection ends up closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        GoTo FINE
ERR:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim pathfile As String
        pathfile = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(pathfile, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
FINE:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Shows the four rates of the invoice with "%" in column 1 of rows 0 to 3 of DataGridView2,
    ''' which must already exist, and passes them to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        Dim strsql As Object
        Dim dbreadr36 As System.Data.OleDb.OleDbDataReader
        Dim comm36 As System.Data.OleDb.OleDbCommand
        Dim qi1, qi2, qi3, qi4 As Object
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Try
            strsql = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=" & IDF & ""
            comm36 = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
            dbreadr36 = comm36.ExecuteReader
            dbreadr36.Read()

            DataGridView2.Rows(0).Cells(1).Value = dbreadr36(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = dbreadr36(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = dbreadr36(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = dbreadr36(3) & "%"


            riempiiva(dbreadr36(0), dbreadr36(1), dbreadr36(2), dbreadr36(3))
            dbreadr36.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with the invoice lines and adds each line to the rate row it matches in
    ''' DataGridView2 and to the overall totals in DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim i As Integer, PER As Double = 0

        Dim var3, var, var2, f, CF, RP, PRT As Double
        Dim TOT2
        Dim PER2 As Integer
        Dim ii, quantecelle, CONTOiva As Integer
        Dim ASSDVA As Integer
        On Error GoTo ERR

        Dim cmd As New System.Data.OleDb.OleDbCommand
        Dim dbreader As System.Data.OleDb.OleDbDataReader
        Dim dbreader2 As System.Data.OleDb.OleDbDataReader
        Dim dbreader3 As System.Data.OleDb.OleDbDataReader
        Dim IDfattura As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection

        Dim comm As System.Data.OleDb.OleDbCommand
        ' Unlike the other lookups, this one does not filter on Numerazione, so it takes the first
        ' row with that number and year.
        comm = New System.Data.OleDb.OleDbCommand("SELECT ID FROM FattureR WHERE (Numero=? AND Anno=?)", objConnection)
        comm.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        comm.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        dbreader3 = comm.ExecuteReader
        dbreader3.Read()
        IDfattura = dbreader3(0)
        dbreader3.Close()

        comm = New System.Data.OleDb.OleDbCommand("SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=" & IDfattura & "", objConnection)
        dbreader = comm.ExecuteReader
        dbreader.Read()
        quantecelle = dbreader(0)
        ' Rows.Add throws for a count below 1, so an invoice with no lines ends in the error
        ' handler.
        DataGridView1.Rows.Add(quantecelle)
        dbreader.Close()

        ' Columns are read by position from SELECT *, so the order of the columns in
        ' ContenutoFatturaR must not change.
        comm = New System.Data.OleDb.OleDbCommand("SELECT * FROM ContenutoFatturaR WHERE Fattura=" & IDfattura & "", objConnection)
        dbreader2 = comm.ExecuteReader
        For i = 0 To quantecelle - 1
            dbreader2.Read()

            DataGridView1.Rows(i).Cells(0).Value = dbreader2(3).ToString
            DataGridView1.Rows(i).Cells(1).Value = dbreader2(4).ToString
            DataGridView1.Rows(i).Cells(2).Value = dbreader2(8).ToString
            DataGridView1.Rows(i).Cells(3).Value = dbreader2(2).ToString
            var = dbreader2(9).ToString
            var2 = dbreader2(9).ToString
            ' AwayFromZero rounds an exact midpoint up in size, for example 1.125 becomes 1.13
            ' rather than 1.12.
            DataGridView1.Rows(i).Cells(4).Value = Math.Round(var, 2, MidpointRounding.AwayFromZero)
            var = dbreader2(4) * dbreader2(9)
            DataGridView1.Rows(i).Cells(5).Value = Math.Round(var, 2, MidpointRounding.AwayFromZero)
            Dim ARTIVA2 As Integer
            'Controllo assistenza fiscale
            If dbreader2(6) = 0 Then
                DataGridView1.Rows(i).Cells(6).Value = "0"
                PER = 0
            Else
                ' Column 6 holds a fraction that is shown as a percentage, for example 0.22 shows
                ' as 22, and PER keeps the fraction.
                DataGridView1.Rows(i).Cells(6).Value = dbreader2(6) * 100
                PER = dbreader2(6)
            End If
            DataGridView1.Rows(i).Cells(7).Value = dbreader2(7)
            var = (dbreader2(4) * dbreader2(5)) - dbreader2(7) + ((dbreader2(4) * dbreader2(5) - dbreader2(7)) * dbreader2(6))


            ' Only a line with no discount takes the no-discount branch below.
            If CDbl(DataGridView1.Rows(i).Cells(7).Value) <> 0 Then
                var = var2
                var3 = DataGridView1.Rows(i).Cells(7).Value
                f = DataGridView1.Rows(i).Cells(1).Value

                ' Formula che prende tutto in considerazione
                PER2 = PER * 100
                CF = Math.Round(var * f - var3, 2, MidpointRounding.AwayFromZero)
                RP = Math.Round((CF * PER2) / 100, 2, MidpointRounding.AwayFromZero)
                ' Gives (price times quantity minus discount) times (1 plus rate): price 10,
                ' quantity 2, discount 4 and rate 22 give (10 + (10 - 2) * 22 / 100) * 2 - 4 =
                ' 19.52, the same as 16 * 1.22.
                PRT = (var + ((var - (var3 / f)) * PER2) / 100) * f - var3

                TOT2 = Math.Round(PRT, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(i).Cells(8).Value = TOT2


            Else
                ASSDVA = PER * 100
                ' Rounds the taxed unit price before multiplying by the quantity: price 3.333 at
                ' 22 gives 4.07, times 3 is 12.21, where rounding the whole total would give
                ' 12.20.
                DataGridView1.Rows(i).Cells(8).Value = Math.Round(var2 + (var2 * (ASSDVA / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
            End If

            ' A rate that matches none of FIVA1 to FIVA4 falls into row 0, and when two of them
            ' are equal the first one wins.
            CONTOiva = 0
            Dim IVAattuale As String
            IVAattuale = DataGridView1.Rows(i).Cells(6).Value.ToString
            '16.02.2011 Modificato da (i) a CONTOiva
            Select Case IVAattuale

                Case FIVA1
                    CONTOiva = 0
                    ARTIVA2 = FIVA1
                Case FIVA2
                    CONTOiva = 1
                    ARTIVA2 = FIVA2
                Case FIVA3
                    CONTOiva = 2
                    ARTIVA2 = FIVA3
                Case FIVA4
                    CONTOiva = 3
                    ARTIVA2 = FIVA4
            End Select

            ' Sums build on whatever the cells already hold, an empty cell counting as zero:
            ' column 0 takes the line amount, column 2 the discount and column 3 the line total.
            DataGridView2.Rows(CONTOiva).Cells(0).Value = (DataGridView2.Rows(CONTOiva).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
            DataGridView2.Rows(CONTOiva).Cells(2).Value = DataGridView2.Rows(CONTOiva).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value) * 1
            DataGridView2.Rows(CONTOiva).Cells(3).Value = (DataGridView2.Rows(CONTOiva).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

            ' Runs after the line has been added to the totals, so the sums use the values from
            ' before sistemadecimaliLOAD.
            sistemadecimaliLOAD(i)

        Next

        dbreader2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        GoTo FINE
ERR:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim pathfile As String
        pathfile = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(pathfile, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
FINE:


        Exit Sub


    End Sub


End Class
