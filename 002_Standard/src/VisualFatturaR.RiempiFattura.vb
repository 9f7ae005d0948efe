' Loads one stored invoice into the form, found by the number in ComboBox7 and the year in
' ComboBox1 among FattureR rows whose Numerazione is empty. riempifattura drives it: it reads
' header fields, resolves the invoice ID, then calls RiempicomboIVA, riempicampicliente and
' riempirighefattura, which look the ID up again or take it as an argument. Every helper opens the
' shared objConnection if it is closed and closes it before returning, so the caller reopens it
' after each call. Line amounts go into DataGridView1, per-rate sums into DataGridView2 and grand
' totals into DataGridView3, all padded to two comma decimals.
Partial Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the four VAT rates saved for invoice IDF into FIVA1 to FIVA4 and into column 1 of the
    ''' first four rows of DataGridView2, as text ending in "%". Any failure, including no saved
    ''' row, falls back to FIVA1 to FIVA4. The shared connection is closed on exit even if it was
    ''' open on entry, so callers must reopen it.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query9 As String
            Query9 = "SELECT iva1,iva2,iva3,iva4 FROM IvaFattureR WHERE IDfattura=" & IDF & ""
            Dim cmdl As New OleDb.OleDbCommand(Query9, objConnection)

            Dim record5l As OleDb.OleDbDataReader = cmdl.ExecuteReader
            record5l.Read()


            DataGridView2.Rows.Item(0).Cells(1).Value = record5l.Item(0) & "%"
            DataGridView2.Rows.Item(1).Cells(1).Value = record5l.Item(1) & "%"
            DataGridView2.Rows.Item(2).Cells(1).Value = record5l.Item(2) & "%"
            DataGridView2.Rows.Item(3).Cells(1).Value = record5l.Item(3) & "%"
            ' FIVA1 to FIVA4 are later matched against each line's rate in riempirighefattura to
            ' choose which DataGridView2 row receives that line's sums.
            FIVA1 = record5l.Item(0)
            FIVA2 = record5l.Item(1)
            FIVA3 = record5l.Item(2)
            FIVA4 = record5l.Item(3)


            record5l.Close()
        Catch ex As Exception

            DataGridView2.Rows.Item(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows.Item(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows.Item(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows.Item(3).Cells(1).Value = FIVA4 & "%"

        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Fills header, customer and line data in a fixed order: VAT rates must be loaded before
    ''' riempirighefattura, because its line loop matches rates against FIVA1 to FIVA4.
    ''' </summary>
    Private Sub riempifattura()
        ' There is no Exit Sub before Gestione, so a run without errors also reaches that label,
        ' where the Err.Number test is false and nothing happens.
        On Error GoTo Gestione



        Me.cancellafattura()
        Dim Query As String

        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        '' inanzitutto si riceve il numero della fattura scelta in modo da poter rintracciare l'ID relativo che è l'effettivo chiave


        Dim ANNO As Object


        ' OleDb binds "?" markers by position, so the two parameters must be added in this order:
        ' number first, then year. The same filter is repeated in every query below that looks up
        ' the invoice.
        Query = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,NumeroRBis FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        Dim cmds As New OleDb.OleDbCommand(Query, objConnection)
        cmds.Parameters.AddWithValue("?", ComboBox7.Text)
        cmds.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim records6 As OleDb.OleDbDataReader = cmds.ExecuteReader

        ' The result of Read is not checked; with no matching invoice the Item calls below raise
        ' an error and control jumps to Gestione, so no further field is filled.
        records6.Read()

        ComboBox4.Text = records6.Item(0)
        TextBox15.Text = records6.Item(1)
        TextBox16.Text = records6.Item(2)
        TextBox17.Text = records6.Item(3)
        TextBox24.Text = records6.Item(5)
        ANNO = records6.Item(4).ToString
        records6.Close()

        Dim cmdD As OleDb.OleDbCommand
        Dim ID As Integer
        Dim continua As Integer

        ' The invoice ID found here keys the VAT, customer and line tables read below.
        Query = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        cmdD = New OleDb.OleDbCommand(Query, objConnection)
        cmdD.Parameters.AddWithValue("?", ComboBox7.Text)
        cmdD.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim recordD As OleDb.OleDbDataReader = cmdD.ExecuteReader
        recordD.Read()
        ID = recordD.Item(0)
        recordD.Close()

        ' RiempicomboIVA closes objConnection on exit, which is why the state is checked and the
        ' connection reopened right after.
        Me.RiempicomboIVA(ID)

        If (objConnection.State = ConnectionState.Closed) Then

            objConnection.Open()
        End If

        Dim cmdt As OleDb.OleDbCommand

        Query = "SELECT Giorno FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        cmdt = New OleDb.OleDbCommand(Query, objConnection)
        cmdt.Parameters.AddWithValue("?", ComboBox7.Text)
        cmdt.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim recordt As OleDb.OleDbDataReader = cmdt.ExecuteReader
        recordt.Read()

        GIORNO = recordt.Item(0)

        recordt.Close()


        continua = 0
        Query = "SELECT RagSociale,Cognome,Nome FROM ClienteFatturaR WHERE Fattura=" & ID & ""
        Dim cmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Query, objConnection)

        Dim record2 As OleDb.OleDbDataReader = cmd2.ExecuteReader()
        record2.Read()
        ' Builds the text to select: with both company name and surname, "Company (Surname
        ' First)"; with only a surname, "Surname First"; otherwise the company name alone.
        ' Example: RagSociale "A", Cognome "B", Nome "C" gives "A (B C)".
        If record2.Item(0).ToString <> "" And record2.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = record2.Item(0).ToString & " (" & record2.Item(1).ToString & " " & record2.Item(2).ToString & ")"
        ElseIf record2.Item(0).ToString = "" And record2.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = record2.Item(1).ToString & " " & record2.Item(2).ToString
        Else
            ComboBox8.SelectedItem = record2.Item(0).ToString



        End If



        If (objConnection.State = ConnectionState.Closed) Then

            objConnection.Open()
        End If


        ' Item indices below follow this SELECT list, not the table layout: index 5 (CAP) goes to
        ' TextBox3 and index 3 (Via) to TextBox5.
        Query = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFatturaR WHERE Fattura=" & ID & ""
        Dim cmd3 As OleDb.OleDbCommand = New OleDb.OleDbCommand(Query, objConnection)
        Dim record3 As OleDb.OleDbDataReader = cmd3.ExecuteReader()
        record3.Read()
        TextBox20.Text = record3.Item(0).ToString
        TextBox19.Text = record3.Item(1).ToString
        TextBox21.Text = record3.Item(2).ToString
        TextBox3.Text = record3.Item(5).ToString
        TextBox4.Text = record3.Item(4).ToString
        TextBox5.Text = record3.Item(3).ToString
        TextBox7.Text = record3.Item(6).ToString
        TextBox18.Text = record3.Item(7).ToString
        TextBox8.Text = record3.Item(8).ToString
        TextBox9.Text = record3.Item(9).ToString
        TextBox22.Text = record3.Item(10).ToString
        record3.Close()
        ' continua becomes 1 only once every read above has succeeded, since any error jumps
        ' straight to Gestione.
        continua = 1

        record2.Close()

        If continua = 1 Then
            ' riempicampicliente looks the same customer row up with SELECT * and rewrites
            ' TextBox3 to TextBox9 and TextBox18 by column position, so its values replace those
            ' just set here.
            Me.riempicampicliente()

        End If


        ' Runs after RiempicomboIVA, so FIVA1 to FIVA4 already hold this invoice's rates when
        ' lines are sorted into DataGridView2.
        Me.riempirighefattura()

        '' andiamo adesso a riempire le righe della datagrid mediante la ricerca dei contenuti relativi alla fattura
        ''  gestione di tutte le operazioni di gestione della griglia del contenuto fatture
        If (objConnection.State = ConnectionState.Closed) Then

            objConnection.Open()
        End If

        ' Closes the connection on the normal path before execution falls through into Gestione.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

Gestione:
        ' Err.Number is converted to Boolean, so any nonzero code counts as an error.
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line per error to Error.log in the application folder, with
            ' day/month/year, hour:minute, the error number, Erl and the description.
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Erl.ToString + " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)


        Else
        End If

    End Sub

    ''' <summary>
    ''' Adds one DataGridView1 row per stored line of the current invoice, computes each line's
    ''' amounts, and adds them to the matching rate row of DataGridView2 and to the totals in
    ''' DataGridView3.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim rigatotale As Integer: Dim cmd8 As OleDb.OleDbCommand: Dim record5 As OleDb.OleDbDataReader: Dim cmd6 As OleDb.OleDbCommand
        ' Holds the current line's item 6 value as a fraction, reused below as a percentage, e.g.
        ' 0.22 becoming 22.
        Dim ScontoT As Double = 0
        On Error GoTo Gestione
        Dim IDF As Integer
        Dim cmd7 As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If (objConnection.State = ConnectionState.Closed) Then

            objConnection.Open()
        End If
        cmd7.Connection = objConnection
        Dim Query7 As String
        Dim record5M As OleDb.OleDbDataReader
        Dim cmd5M As OleDb.OleDbCommand

        Query7 = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        cmd5M = New OleDb.OleDbCommand(Query7, objConnection)
        cmd5M.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd5M.Parameters.AddWithValue("?", ComboBox1.Text)
        record5M = cmd5M.ExecuteReader()
        record5M.Read()
        IDF = record5M.Item(0)

        record5M.Close()
        ' Counts the lines first so the grid can be sized in one call and the read loop knows how
        ' many rows to consume.
        Query7 = "SELECT count(*) FROM ContenutoFatturaR WHERE Fattura=" & IDF & ""
        cmd6 = New OleDb.OleDbCommand(Query7, objConnection)
        record5 = cmd6.ExecuteReader()
        record5.Read()

        rigatotale = record5.Item(0)



        record5.Close()

        ' With no lines, no rows are added.
        If rigatotale > 0 Then
            ' Rows are then written from index 0, so the grid is expected to hold no data rows
            ' beforehand.
            DataGridView1.Rows.Add(rigatotale)

            ' SELECT * makes the item indices below depend on the table's column order.
            Query7 = "SELECT * FROM ContenutoFatturaR WHERE Fattura=" & IDF & ""
            cmd8 = New OleDb.OleDbCommand(Query7, objConnection)
            record5 = cmd8.ExecuteReader()

            For NR = 0 To rigatotale - 1
                record5.Read()
                Dim costo As Double
                Dim test2 As Double

                ' Columns 0 to 3 show items 3, 4, 8 and 2; column 4 is item 9 rounded to cents and
                ' column 5 is item 4 times item 9, e.g. 3 × 1.111 = 3.333, shown as 3.33.
                DataGridView1.Rows(NR).Cells(0).Value = record5.Item(3).ToString
                DataGridView1.Rows(NR).Cells(1).Value = record5.Item(4).ToString
                DataGridView1.Rows(NR).Cells(2).Value = record5.Item(8).ToString
                DataGridView1.Rows(NR).Cells(3).Value = record5.Item(2).ToString
                costo = record5.Item(9)
                ' test2 takes item 9 through its text form, parsed back under the current culture;
                ' it feeds both formulas for column 8.
                test2 = record5.Item(9).ToString
                DataGridView1.Rows(NR).Cells(4).Value = Math.Round(costo, 2, MidpointRounding.AwayFromZero)
                costo = record5.Item(4) * record5.Item(9)
                DataGridView1.Rows(NR).Cells(5).Value = Math.Round(costo, 2, MidpointRounding.AwayFromZero)


                ' A zero item 6 is shown as "0"; otherwise it is multiplied by 100, so 0.22 shows
                ' as 22, the text later matched against FIVA1 to FIVA4.
                If record5.Item(6) = 0 Then
                    DataGridView1.Rows(NR).Cells(6).Value = "0"
                    ScontoT = 0
                Else
                    DataGridView1.Rows(NR).Cells(6).Value = record5.Item(6) * 100
                    ScontoT = record5.Item(6)
                End If

                DataGridView1.Rows(NR).Cells(7).Value = record5.Item(7)


                costo = (record5.Item(4) * record5.Item(5)) - record5.Item(7) + (((record5.Item(4) * record5.Item(5) - record5.Item(7) / record5.Item(4)) * record5.Item(6)))



                ' Lines with a nonzero column 7 value take the formula below, which spreads that
                ' value over column 1 before applying the rate; other lines apply the rate to item
                ' 9 directly.
                If CDbl(DataGridView1.Rows(NR).Cells(7).Value) <> 0 Then
                    Dim pa As Double = test2
                    Dim PC As Double = (DataGridView1.Rows(NR).Cells(7).Value)


                    Dim PD As Double = DataGridView1.Rows(NR).Cells(1).Value

                    Dim ScTempo As Integer
                    ' Converting to Integer rounds, so a fraction like 0.22 whose product with 100
                    ' is not exactly 22 still gives 22.
                    ScTempo = ScontoT * 100
                    Dim PE As Double = Math.Round((pa * PD) - PC, 2, MidpointRounding.AwayFromZero)
                    Dim PF As Double = Math.Round((PE * ScTempo) / 100, 2, MidpointRounding.AwayFromZero)

                    Dim PG As Double
                    ' Example with pa 10, PD 2, PC 4 and rate 25: (10 + (10 − 2) × 25/100) × 2 − 4
                    ' = 20.
                    PG = Math.Round(((pa + (((pa - (PC / PD)) * ScTempo) / 100)) * (PD)) - PC, 2, MidpointRounding.AwayFromZero)

                    DataGridView1.Rows(NR).Cells(8).Value = PG

                Else
                    Dim Scsup As Integer
                    Scsup = ScontoT * 100
                    ' Item 9 plus the rate, minus column 7 (zero on this branch), rounded to cents
                    ' and then multiplied by column 1 without rounding again; e.g. 10 at rate 22
                    ' with column 1 equal to 3 gives 12.2 × 3 = 36.6.
                    DataGridView1.Rows(NR).Cells(8).Value = Math.Round(((test2 + (test2 * (Scsup / 100))) - DataGridView1.Rows(NR).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(NR).Cells(1).Value

                End If

                Dim z As Integer
                z = 0
                Dim IV As Double

                ' The first matching case wins, so equal rates go to the lower row; with no match
                ' z stays 0 and the line is added to the first row.
                Select Case DataGridView1.Rows(NR).Cells(6).Value.ToString
                    Case FIVA1
                        z = 0
                        IV = FIVA1
                    Case FIVA2
                        z = 1
                        IV = FIVA2
                    Case FIVA3
                        z = 2
                        IV = FIVA3
                    Case FIVA4
                        z = 3
                        IV = FIVA4
                End Select

                ' Running sums for the chosen rate row: column 0 adds column 5, column 2 adds
                ' column 7, column 3 adds column 8. The current row's cells are still numbers
                ' here, because sistemadecimaliLOAD turns them into padded text only afterwards;
                ' totals padded on earlier passes are converted to numbers when added.
                DataGridView2.Rows(z).Cells(0).Value = (DataGridView2.Rows(z).Cells(0).Value + DataGridView1.Rows(NR).Cells(5).Value) * 1
                DataGridView2.Rows(z).Cells(2).Value = DataGridView2.Rows(z).Cells(2).Value + (DataGridView1.Rows(NR).Cells(7).Value * 1)
                DataGridView2.Rows(z).Cells(3).Value = (DataGridView2.Rows(z).Cells(3).Value + DataGridView1.Rows(NR).Cells(8).Value) * 1
                ' Row 0 of DataGridView3 keeps invoice-wide sums of column 7 and column 8.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(NR).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(NR).Cells(8).Value * 1)

                ' Pads this row and re-pads all totals after every line; text that already has two
                ' decimals passes through unchanged.
                Call Me.sistemadecimaliLOAD(NR)
            Next
            record5.Close()
        End If

        If (objConnection.State = ConnectionState.Open) Then

            objConnection.Close()
        End If
        ' Exit Sub keeps the normal path out of the error handler.
        Exit Sub
Gestione:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Erl.ToString + " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)


        Else
        End If

    End Sub

    ''' <summary>
    ''' Appends zeros so comma-decimal text shows two decimals: with one comma, "12,5" gains "0" and
    ''' "12," gains "00", while two or more decimals stay as they are; with no comma or several,
    ''' ",00" is added, so "12" becomes "12,00" and an empty cell ",00".
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)

        Dim R As Object = ""
        Dim ws As String
        ' Numbers become text here under the current culture, and only a comma is recognised as
        ' the decimal separator.
        ws = DataGridView1.Rows(riga).Cells(4).Value
        If UBound(Split(ws, ",")) = 1 Then
            If ws.LastIndexOf(",") = ws.Length - 2 Then
                R = "0"
            ElseIf ws.LastIndexOf(",") = ws.Length - 1 Then
                R = "00"
            Else
                R = ""

            End If
        Else
            R = ",00"

        End If
        DataGridView1.Rows(riga).Cells(4).Value = ws & R

        ws = DataGridView1.Rows(riga).Cells(5).Value
        R = ""
        If UBound(Split(ws, ",")) = 1 Then
            If ws.LastIndexOf(",") = ws.Length - 2 Then
                R = "0"
            ElseIf ws.LastIndexOf(",") = ws.Length - 1 Then
                R = "00"
            Else
                R = ""

            End If
        Else
            R = ",00"

        End If
        DataGridView1.Rows(riga).Cells(5).Value = ws & R

        'prezzo netto 
        ws = DataGridView1.Rows(riga).Cells(7).Value
        R = ""
        If UBound(Split(ws, ",")) = 1 Then
            If ws.LastIndexOf(",") = ws.Length - 2 Then
                R = "0"
            ElseIf ws.LastIndexOf(",") = ws.Length - 1 Then
                R = "00"
            Else
                R = ""

            End If
        Else
            R = ",00"

        End If
        DataGridView1.Rows(riga).Cells(7).Value = ws & R

        ws = DataGridView1.Rows(riga).Cells(8).Value
        R = ""
        If UBound(Split(ws, ",")) = 1 Then
            If ws.LastIndexOf(",") = ws.Length - 2 Then
                R = "0"
            ElseIf ws.LastIndexOf(",") = ws.Length - 1 Then
                R = "00"
            Else
                R = ""

            End If
        Else
            R = ",00"

        End If
        DataGridView1.Rows(riga).Cells(8).Value = ws & R

        'iniziamo con la gestione dei coefficienti dei riusltati
        'iniziamo alla grande
        Dim ws2 As String
        Dim R2 As Object = ""
        ws2 = ""

        'iva 1 2 3 4richiamo tutti iponibili
        For NR = 0 To 3
            For NRC = 0 To 3
                ' Column 1 is skipped because it holds the rate text ending in "%" written by
                ' RiempicomboIVA.
                If NRC <> 1 Then
                    ws2 = DataGridView2.Rows(NR).Cells(NRC).Value
                    R2 = ""
                    If UBound(Split(ws2, ",")) = 1 Then
                        If ws2.LastIndexOf(",") = ws2.Length - 2 Then
                            R2 = "0"
                        ElseIf ws2.LastIndexOf(",") = ws2.Length - 1 Then
                            R2 = "00"
                        Else
                            R2 = ""

                        End If
                    Else
                        R2 = ",00"

                    End If
                    DataGridView2.Rows(NR).Cells(NRC).Value = ws2 & R2
                End If
            Next

        Next

        Dim ws3 As String
        Dim R3 As Object = ""
        ws3 = ""
        ' Same padding for both total cells in row 0 of DataGridView3.
        For NR = 0 To 1
            ws3 = DataGridView3.Rows(0).Cells(NR).Value
            R3 = ""
            If UBound(Split(ws3, ",")) = 1 Then
                If ws3.LastIndexOf(",") = ws3.Length - 2 Then
                    R3 = "0"
                ElseIf ws3.LastIndexOf(",") = ws3.Length - 1 Then
                    R3 = "00"
                Else
                    R3 = ""

                End If
            Else
                R3 = ",00"

            End If
            DataGridView3.Rows(0).Cells(NR).Value = ws3 & R3
        Next
    End Sub

    ''' <summary>
    ''' Fills address and tax fields from the customer row of the current invoice, reading it with
    ''' SELECT * so each index follows the table's column order rather than the named list in
    ''' riempifattura.
    ''' </summary>
    Private Sub riempicampicliente()

        On Error GoTo Gestione


        Dim Query As String
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection

        Dim ID As Integer
        Dim cmd2 As OleDb.OleDbCommand
        Query = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        cmd2 = New OleDb.OleDbCommand(Query, objConnection)
        cmd2.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd2.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim record2 As OleDb.OleDbDataReader = cmd2.ExecuteReader
        record2.Read()
        ID = record2.Item(0)
        record2.Close()



        Query = "SELECT * FROM ClienteFatturaR WHERE Fattura=" & ID & ""
        Dim cmd3 As OleDb.OleDbCommand
        cmd3 = New OleDb.OleDbCommand(Query, objConnection)


        Dim record3 As OleDb.OleDbDataReader
        record3 = cmd3.ExecuteReader
        record3.Read()

        ' These indices differ from those in riempifattura: TextBox3 takes item 4 here but CAP
        ' from the named list there, so the table layout decides which value ends up shown.
        TextBox3.Text = record3.Item(4).ToString
        TextBox4.Text = record3.Item(5).ToString
        TextBox5.Text = record3.Item(6).ToString
        TextBox7.Text = record3.Item(7).ToString
        TextBox18.Text = record3.Item(10).ToString
        TextBox8.Text = record3.Item(8).ToString
        TextBox9.Text = record3.Item(9).ToString

        record3.Close()
        ' Closes the connection before returning; riempirighefattura, called next by
        ' riempifattura, opens it again itself.
        If (objConnection.State = ConnectionState.Open) Then

            objConnection.Close()
        End If
        Exit Sub
Gestione:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " & Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Erl.ToString + " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)


        Else
        End If

    End Sub


End Class
