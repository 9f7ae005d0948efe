' Loads one saved order, chosen by its number in ComboBox7 and its year in ComboBox1, into the
' form. riempifattura reads the order header, an optional Table03 note, the day and the customer
' record, then calls riempirighefattura to fill the line grid and the totals, and finally lets a
' Table01 value replace the validity box. Each method looks up the order's ID again from the same
' two combo boxes. Both use the form's shared objConnection, opening it when it is closed and
' closing it when they finish, so riempifattura checks it again after riempirighefattura returns.
' Any runtime error jumps to a handler that closes the connection, shows a message and appends a
' line to Error.log.
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header and customer fields for the selected order. Every query is built from CInt
    ''' of the two combo texts, so non-numeric text raises an error and jumps to Err_Form. A missing
    ''' order or customer row also ends up there, because Read returns False and the next Item
    ''' access fails; fields set before the failure stay filled.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo Err_Form
        cancellafattura()
        Dim Comm As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Comm.Connection = objConnection

        ComboBox1.Enabled = True

        ' The five pieces are joined with an empty separator into one WHERE (Numero=… AND Anno=…)
        ' query, and the array is reused below with only the column list in element 0 changed.
        Dim strQuery(4) As String
        strQuery(0) = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna FROM Ordinazioni WHERE (Numero="
        strQuery(1) = CInt(ComboBox7.Text).ToString
        strQuery(2) = " AND Anno="
        strQuery(3) = CInt(ComboBox1.Text).ToString
        strQuery(4) = ")"
        Dim CMelencoA As New OleDb.OleDbCommand(Join(strQuery, ""), objConnection)
        Dim drore As OleDb.OleDbDataReader
        drore = CMelencoA.ExecuteReader
        drore.Read()
        ComboBox4.Text = drore.Item(0).ToString
        TextBox15.Text = drore.Item(1).ToString
        TextBox16.Text = drore.Item(2).ToString
        TextBox17.Text = drore.Item(3).ToString
        TextBox23.Text = drore.Item(5).ToString
        ' Confermato is compared as text, and only the exact value "SI" ticks CheckBox4;
        ' Consegnata is compared to the number 1.
        If drore.Item(6).ToString = "SI" Then CheckBox4.Checked = True Else CheckBox4.Checked = False
        If drore.Item(7) = 1 Then CheckBox6.Checked = True Else CheckBox6.Checked = False
        ' ARTIVA is kept only to decide below whether the Table03 note is loaded and shown.
        Dim ARTIVA = drore.Item(4).ToString
        NumericUpDown1.Value = CType(drore.Item(8), Decimal)
        drore.Close()

        strQuery(0) = "SELECT ID FROM Ordinazioni WHERE (Numero="
        strQuery(1) = CInt(ComboBox7.Text).ToString
        strQuery(2) = " AND Anno="
        strQuery(3) = CInt(ComboBox1.Text).ToString
        strQuery(4) = ")"
        Dim CMelencoR As New OleDb.OleDbCommand(Join(strQuery, ""), objConnection)
        Dim drore2 As OleDb.OleDbDataReader
        drore2 = CMelencoR.ExecuteReader
        drore2.Read()
        ' This ID is the key for every later table: ClienteOrdinazione and ContenutoOrdinazione
        ' match it as a number in Fattura, while Table03 and Table01 match it as quoted text in
        ' Codice and CampoA3.
        Dim NUMFATTURA As Integer = drore2.Item(0)
        drore2.Close()

        RiempicomboIVA(NUMFATTURA)
        ' When ARTIVA is empty, ComboBox6 and TextBox13 keep whatever visibility they already had;
        ' otherwise the first Table03 row for the order fills both and makes them visible.
        If ARTIVA <> "" Then
            Dim strQuery1 As String = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & NUMFATTURA & "'"
            Dim CMelenco_1 As New OleDb.OleDbCommand(strQuery1, objConnection)
            Dim dTreaderIVA As OleDb.OleDbDataReader
            dTreaderIVA = CMelenco_1.ExecuteReader()
            dTreaderIVA.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = dTreaderIVA(1).ToString
            ComboBox6.Text = dTreaderIVA(0).ToString
            dTreaderIVA.Close()
        End If


        ' Guard so the queries below still run if the shared connection was closed by the call
        ' above.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strQuery(0) = "SELECT Giorno FROM Ordinazioni WHERE (Numero="
        strQuery(1) = CInt(ComboBox7.Text).ToString
        strQuery(2) = " AND Anno="
        strQuery(3) = CInt(ComboBox1.Text).ToString
        strQuery(4) = ")"
        Dim CMelencoG As New OleDb.OleDbCommand(Join(strQuery, ""), objConnection)
        Dim drore1 As OleDb.OleDbDataReader
        drore1 = CMelencoG.ExecuteReader
        drore1.Read()
        TextBox1.Text = drore1.Item(0).ToString
        drore1.Close()

        strQuery(0) = "SELECT Giorno FROM Ordinazioni WHERE (Numero="
        strQuery(1) = CInt(ComboBox7.Text).ToString
        strQuery(2) = " AND Anno="
        strQuery(3) = CInt(ComboBox1.Text).ToString
        strQuery(4) = ")"
        Dim CMelencoGG As New OleDb.OleDbCommand(Join(strQuery, ""), objConnection)
        Dim drore01 As OleDb.OleDbDataReader
        drore01 = CMelencoGG.ExecuteReader
        drore01.Read()
        ' Reads the same Giorno column a second time, now converted to Integer into the GIORNO
        ' field; a null or non-numeric value raises an error here.
        GIORNO = CType(drore01.Item(0), Integer)
        drore01.Close()
        Dim AGGIORNAMENTO As Integer = 0
        Dim strQuery0 As String = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & NUMFATTURA & ""
        Dim CMelence1 As New OleDb.OleDbCommand(strQuery0, objConnection)
        Dim dTreader As OleDb.OleDbDataReader
        dTreader = CMelence1.ExecuteReader
        dTreader.Read()
        ' Builds the text to select in ComboBox8 from company name R, surname C and first name N.
        ' If R and C are both present it is "R (N C)". If only C is present it is "N C". Otherwise
        ' it is R alone.
        If dTreader.Item(0).ToString <> "" And dTreader.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = dTreader.Item(0).ToString & " (" & dTreader.Item(2).ToString & " " & dTreader.Item(1).ToString & ")"
        ElseIf dTreader.Item(0).ToString = "" And dTreader.Item(1).ToString <> "" Then
            ComboBox8.SelectedItem = dTreader.Item(2).ToString & " " & dTreader.Item(1).ToString
        Else
            ComboBox8.SelectedItem = dTreader.Item(0).ToString
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strQuery0 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteOrdinazione WHERE Fattura=" & NUMFATTURA & ""
        Dim CMelence As New OleDb.OleDbCommand(strQuery0, objConnection)
        Dim dTreader1 As OleDb.OleDbDataReader
        dTreader1 = CMelence.ExecuteReader
        dTreader1.Read()
        ' Values are taken by position in the SELECT list, not in text box order. For example,
        ' item 6 (Città) goes to TextBox3 and item 9 (Stato) to TextBox18.
        TextBox20.Text = dTreader1.Item(0).ToString
        TextBox19.Text = dTreader1.Item(1).ToString
        TextBox21.Text = dTreader1.Item(2).ToString
        TextBox3.Text = dTreader1.Item(6).ToString
        TextBox4.Text = dTreader1.Item(3).ToString
        TextBox5.Text = dTreader1.Item(4).ToString
        TextBox7.Text = dTreader1.Item(5).ToString
        TextBox18.Text = dTreader1.Item(9).ToString
        TextBox8.Text = dTreader1.Item(7).ToString
        TextBox9.Text = dTreader1.Item(8).ToString
        TextBox22.Text = dTreader1.Item(10).ToString

        dTreader1.Close()

        AGGIORNAMENTO = 1
        dTreader.Close()
        ' riempicampicliente runs only after the customer text boxes hold this order's values. The
        ' line grid is filled last, and riempirighefattura closes the shared connection before it
        ' returns.
        If AGGIORNAMENTO = 1 Then riempicampicliente()
        riempirighefattura()

        ' The connection needs reopening here because riempirighefattura closed it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The count decides whether to read CampoA4 at all. TextBox23 keeps the Validita value
        ' unless this order has a Table01 row, and when there are several rows only the first
        ' row's CampoA4 is used.
        Dim strQuery8 As String = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & NUMFATTURA & "'"
        Dim Comma8 As New OleDb.OleDbCommand(strQuery8, objConnection)
        Dim dTreader8 As OleDb.OleDbDataReader
        dTreader8 = Comma8.ExecuteReader()
        dTreader8.Read()
        Dim NUMRIGHE8 As Integer = dTreader8(0)
        dTreader8.Close()
        If NUMRIGHE8 > 0 Then
            Dim strQuery81 As String = "SELECT CampoA4 FROM Table01 WHERE CampoA3='" & NUMFATTURA & "'"
            Dim Comma81 As New OleDb.OleDbCommand(strQuery81, objConnection)
            Dim dTreader81 As OleDb.OleDbDataReader
            dTreader81 = Comma81.ExecuteReader()
            dTreader81.Read()
            TextBox23.Text = dTreader81(0).ToString
            dTreader81.Close()
        End If

        ' On the normal path the connection is closed and the method returns before the handler
        ' label.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err_Form:
        ' The connection is closed first, so the next load starts from a closed connection that
        ' the opening checks will reopen.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The True argument appends, adding one line per error to Error.log beside the
            ' executable. The time is written without zero padding, so 9:05 is logged as Ora:9:5.
            Dim objStreamWriter As New IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objStreamWriter.WriteLine(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description)
            objStreamWriter.Close()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Adds one DataGridView1 row per ContenutoOrdinazione line of the order and sums per-rate
    ''' subtotals into DataGridView2 and grand totals into DataGridView3. Rows are indexed from 0,
    ''' so the grids are expected to be empty on entry.
    ''' </summary>
    Private Sub riempirighefattura()
        Dim Percentuale As Double = 0
        On Error GoTo Err_Form
        Dim comm As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        comm.Connection = objConnection

        Dim strQuery8 As String = "SELECT ID FROM Ordinazioni WHERE (Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ")"
        Dim Comma8 As New OleDb.OleDbCommand(strQuery8, objConnection)
        Dim dTreader8 As OleDb.OleDbDataReader
        dTreader8 = Comma8.ExecuteReader()
        dTreader8.Read()
        Dim NUMFATTURA As Integer = dTreader8(0)
        dTreader8.Close()

        ' The count sets both how many grid rows are added and how many times the reader below
        ' advances. With zero lines no rows are added and the total grids are left untouched.
        Dim strQuery0 As String = "SELECT count(*) FROM ContenutoOrdinazione WHERE Fattura=" & NUMFATTURA & ""
        Dim Comma As New OleDb.OleDbCommand(strQuery0, objConnection)
        Dim dTreader As OleDb.OleDbDataReader
        dTreader = Comma.ExecuteReader
        dTreader.Read()
        Dim NUMRIGHE As Integer = dTreader.Item(0)
        dTreader.Close()
        Dim TOTALEFATTURAIVATA As Double
        Dim TOTALEFATTURASENZAIVAA As Double
        Dim SOMMAIVA As Double
        Dim ESEGUITO As Integer
        Dim OBJEXCELaliquota As Object
        If NUMRIGHE > 0 Then
            ' Rows.Add with a count adds that many blank rows: four in DataGridView2, one per rate
            ' slot chosen below, and one in DataGridView3 for the grand totals.
            DataGridView1.Rows.Add(NUMRIGHE)
            DataGridView2.Rows.Add(4)
            DataGridView3.Rows.Add(1)
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            strQuery0 = "SELECT * FROM ContenutoOrdinazione WHERE Fattura=" & NUMFATTURA & ""
            Dim CMelence As New OleDb.OleDbCommand(strQuery0, objConnection)
            Dim dTreader1 As OleDb.OleDbDataReader
            dTreader1 = CMelence.ExecuteReader()
            For i = 0 To NUMRIGHE - 1
                dTreader1.Read()
                ' With SELECT *, values are picked by column position, so a change in the table's
                ' column order would shift what each cell receives. Item 4 is used as the quantity
                ' and item 10 as the unit price.
                DataGridView1.Rows(i).Cells(0).Value = dTreader1.Item(3).ToString
                DataGridView1.Rows(i).Cells(1).Value = dTreader1.Item(4).ToString
                DataGridView1.Rows(i).Cells(2).Value = dTreader1.Item(8).ToString
                DataGridView1.Rows(i).Cells(3).Value = dTreader1.Item(2).ToString
                DataGridView1.Rows(i).Cells(9).Value = dTreader1.Item(10).ToString
                ' Both variables get the unit price text, converted to Double on assignment.
                ' TOTALEFATTURASENZAIVAA keeps it for the row total, while TOTALEFATTURAIVATA is
                ' reused for the rounded price and then the taxable amount.
                TOTALEFATTURAIVATA = dTreader1.Item(10).ToString
                TOTALEFATTURASENZAIVAA = dTreader1.Item(10).ToString
                DataGridView1.Rows(i).Cells(4).Value = Math.Round(CType(TOTALEFATTURAIVATA, Double), 2, MidpointRounding.AwayFromZero) 'CARICO PREZZO UNITARIO
                ' The taxable amount is quantity times unit price before any discount or rate, so
                ' quantity 3 at price 10 gives 30.
                TOTALEFATTURAIVATA = dTreader1.Item(4) * dTreader1.Item(10)
                DataGridView1.Rows(i).Cells(5).Value = Math.Round(CType(TOTALEFATTURAIVATA, Double), 2, MidpointRounding.AwayFromZero) 'CARICO IMPONIBILE
                ' Item 6 is stored as a fraction. The grid shows it multiplied by 100 (0.5 shows
                ' as 50), while Percentuale keeps the fraction; a zero rate shows the text "0".
                If dTreader1.Item(6) = 0 Then
                    DataGridView1.Rows(i).Cells(6).Value = "0"
                    Percentuale = 0
                Else
                    DataGridView1.Rows(i).Cells(6).Value = dTreader1.Item(6) * 100 'DA
                    Percentuale = CType(dTreader1.Item(6), Double) 'DA
                End If
                DataGridView1.Rows(i).Cells(7).Value = dTreader1.Item(7) 'CARICO SCONTO A VALORE
                TOTALEFATTURAIVATA = ((dTreader1.Item(4) * dTreader1.Item(5) - dTreader1.Item(7))) + ((((dTreader1.Item(4) * dTreader1.Item(5) - dTreader1.Item(7))) * dTreader1.Item(6))) 'DA
                ' Any discount other than 0, one below 1 included, takes this branch.
                If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                    Dim SCONTOV As Double = CType(TOTALEFATTURASENZAIVAA, Double)
                    Dim SCONTOA As Double = CType(DataGridView1.Rows(i).Cells(7).Value, Double)
                    Dim QTA As Double = CType(DataGridView1.Rows(i).Cells(1).Value, Double)
                    ' Converting Percentuale × 100 to Integer rounds it to a whole percentage, so
                    ' a rate with decimals loses them here.
                    Dim SCONTOP As Integer = CType(Percentuale * 100, Integer)
                    Dim TOTALE As Double = Math.Round((SCONTOV * QTA) - SCONTOA, 2, MidpointRounding.AwayFromZero)
                    Dim TOTALEPERCENTUALE As Double = Math.Round(TOTALE * SCONTOP / 100, 2, MidpointRounding.AwayFromZero)
                    ' Worked example: unit price 10, quantity 3, fixed amount 6 and SCONTOP 22
                    ' give 30 + (30 - 6) * 22/100 - 6 = 29.28. It does not divide by the
                    ' quantity, so quantity 0 gives a finite total.
                    Dim TOTALEFINALEI As Object = Math.Round((SCONTOV * QTA) + ((SCONTOV * QTA) - SCONTOA) * SCONTOP / 100 - SCONTOA, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(i).Cells(8).Value = TOTALEFINALEI  'CARICO TOTALE
                Else
                    ' Without a fixed discount, the rate is applied to the unit price and rounded
                    ' per unit before multiplying by quantity. Price 10, SCONTOP 22 and quantity 3
                    ' give round(10 + 2.2 - 0, 2) × 3 = 36.6. The other branch rounds the whole
                    ' line instead, so results can differ in the last digits.
                    Dim SCONTOP As Integer = CType(Percentuale * 100, Integer)
                    DataGridView1.Rows(i).Cells(8).Value = Math.Round((TOTALEFATTURASENZAIVAA + (TOTALEFATTURASENZAIVAA * (SCONTOP / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value  'CARICO TOTALE
                End If
                ' ESEGUITO is reset for each row, so a rate text that matches none of FIVA1 to
                ' FIVA4 is added into slot 0 along with FIVA1. Select Case compares the grid text
                ' exactly, so a rate reaches its own slot only if it is written the same way as
                ' the FIVA value.
                ESEGUITO = 0
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        ESEGUITO = 0
                        OBJEXCELaliquota = FIVA1
                    Case FIVA2
                        ESEGUITO = 1
                        OBJEXCELaliquota = FIVA2
                    Case FIVA3
                        ESEGUITO = 2
                        OBJEXCELaliquota = FIVA3
                    Case FIVA4
                        ESEGUITO = 3
                        OBJEXCELaliquota = FIVA4
                End Select
                ' Empty cells start as Nothing, which late-bound + treats as zero on the first
                ' row. Multiplying by 1 makes the operand numeric, so + adds rather than joining
                ' text.
                DataGridView2.Rows(ESEGUITO).Cells(0).Value = (DataGridView2.Rows(ESEGUITO).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1 'TOTALE IMPONIBILE
                DataGridView2.Rows(ESEGUITO).Cells(2).Value = (DataGridView2.Rows(ESEGUITO).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1))  'TOTALE SCONTO A VALORE
                DataGridView2.Rows(ESEGUITO).Cells(3).Value = (DataGridView2.Rows(ESEGUITO).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1   'TOTALE
                DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)) 'TOTALE SOMMA DELLO SCONTO A VALORE
                DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1))   'TOTALE SOMMA DEL TOTALE
                ' Called once per row after that row's amounts have been added to the totals.
                sistemadecimaliLOAD(i)
            Next
            ' The reader is closed only after all counted rows are read. If fewer rows come back
            ' than were counted, Read does not advance and the next Item access errors into
            ' Err_Form.
            dTreader1.Close()
        End If
        ' Closing here means any caller that still needs the connection must reopen it, as
        ' riempifattura does.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err_Form:
        ' This handler matches the one in riempifattura: it closes the connection, shows the error
        ' number with the form name, and appends the number and description to Error.log.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objStreamWriter As New IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objStreamWriter.WriteLine(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description)
            objStreamWriter.Close()
            Exit Sub
        End If
    End Sub
End Class
