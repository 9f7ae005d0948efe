' Recomputes the current invoice row of DataGridView1 from the edit controls and keeps the
' per-rate tax table (DataGridView2) and the totals table (DataGridView3) in step with it, reads
' rate descriptions from MySQL and guides clicks on an empty grid. modificariga first subtracts
' the row's old amounts from both summary grids, then rewrites the row's text, price, rate,
' discount and totals. sistemadecimaliMOD pads the comma-decimal strings in all three grids to two
' decimals. The class shares objConnection, the FIVA1–FIVA4 rates and ARTIVA with the rest of the
' class.
Imports MySql.Data.MySqlClient

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads amounts to two decimals, using a comma as the separator, in cells 4, 5, 7 and 8 of the
    ''' current row, rows 0–3 of DataGridView2 and row 0 of DataGridView3. The same test repeats for
    ''' every cell: "12,5" becomes "12,50", "12," and "12" become "12,00", and "12,345" is left as
    ''' it is.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim stringa As String
        Dim sistemati As Object
        sistemati = ""

        ' The cell value is taken as a string. Every later test counts and locates commas in this
        ' text, not in a parsed number.
        stringa = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' Exactly one comma gives an upper bound of 1. With no comma, or with more than one, the
        ' value gets ",00" appended.
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                sistemati = "0"
            Else
                If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    sistemati = "00"
                Else
                    sistemati = ""
                End If
            End If
        Else
            sistemati = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(4).Value = stringa & sistemati

        stringa = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value
        sistemati = ""
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                sistemati = "0"
            Else
                If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    sistemati = "00"
                Else
                    sistemati = ""
                End If
            End If
        Else
            sistemati = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value = stringa & sistemati


        stringa = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value
        sistemati = ""
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                sistemati = "0"
            Else
                If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    sistemati = "00"
                Else
                    sistemati = ""
                End If
            End If
        Else
            sistemati = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value = stringa & sistemati


        stringa = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value
        sistemati = ""
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                sistemati = "0"
            Else
                If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    sistemati = "00"
                Else
                    sistemati = ""
                End If
            End If
        Else
            sistemati = ",00"
        End If
        DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value = stringa & sistemati


        'gestione campi tassa nella tabella tassa
        stringa = ""
        ' Loops over the four tax rows, one for each rate. Column 1 is skipped, so only columns 0,
        ' 2 and 3 are padded. Those are the columns that modificariga updates.
        For i As Integer = 0 To 3
            For j As Integer = 0 To 3
                If j <> 1 Then
                    stringa = DataGridView2.Rows.Item(i).Cells(j).Value
                    sistemati = ""
                    If UBound(Split(stringa, ",")) = 1 Then
                        If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                            sistemati = "0"
                        Else
                            If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                                sistemati = "00"
                            Else
                                sistemati = ""
                            End If
                        End If
                    Else
                        sistemati = ",00"
                    End If
                    DataGridView2.Rows.Item(i).Cells(j).Value = stringa & sistemati
                End If
            Next
        Next

        'gestione campi conto nella tabella conto
        stringa = ""
        ' Pads the two totals cells in the only row of DataGridView3.
        For j As Integer = 0 To 1
            stringa = DataGridView3.Rows.Item(0).Cells(j).Value
            sistemati = ""
            If UBound(Split(stringa, ",")) = 1 Then
                If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                    sistemati = "0"
                Else
                    If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                        sistemati = "00"
                    Else
                        sistemati = ""
                    End If
                End If
            Else
                sistemati = ",00"
            End If
            DataGridView3.Rows.Item(0).Cells(j).Value = stringa & sistemati
        Next
    End Sub
    ''' <summary>
    ''' Updates the selected row in place. First it takes the row's old taxable amount, discount and
    ''' total out of the matching DataGridView2 rate row and out of DataGridView3. Then it writes
    ''' the new values from the controls. This method only subtracts. The new amounts are not added
    ''' back to the two summary grids here.
    ''' </summary>
    Private Sub modificariga()
        ' Any runtime error jumps to errore. That includes a non-numeric discount text, which
        ' fails in the "1 *" conversion.
        On Error GoTo errore

        Dim P, totaleriga As Double
        Dim coniva As Integer
        Dim K As Integer
        Dim tipoIVAselezionata As Integer
        Dim ivacalcolata As Double
        Dim stringatas As Object
        Dim quantita, check, massimosconto, prezzounitariocontaivasenzasconto As Double
        stringatas = ""
        tipoIVAselezionata = 0
        Dim tipoIVA As String
        ' The row's current rate is matched against FIVA1 to FIVA4 to choose DataGridView2 row 0
        ' to 3. If no rate matches, the index stays 0.
        tipoIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

        If tipoIVA = CStr(FIVA1) Then
            tipoIVAselezionata = 0
            coniva = FIVA1
        Else
            If tipoIVA = CStr(FIVA2) Then
                tipoIVAselezionata = 1
                coniva = FIVA2
            Else
                If tipoIVA = CStr(FIVA3) Then
                    tipoIVAselezionata = 2
                    coniva = FIVA3
                Else
                    If tipoIVA = CStr(FIVA4) Then
                        tipoIVAselezionata = 3
                        coniva = FIVA4
                    End If
                End If
            End If
        End If

        ' Subtracts the old row's cells 5, 7 and 8 from tax-row cells 0, 2 and 3. The results are
        ' rounded to cents, with halves rounded away from zero.
        DataGridView2.Rows(tipoIVAselezionata).Cells(0).Value = Math.Round(DataGridView2.Rows(tipoIVAselezionata).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(tipoIVAselezionata).Cells(2).Value = Math.Round(DataGridView2.Rows(tipoIVAselezionata).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(tipoIVAselezionata).Cells(3).Value = Math.Round(DataGridView2.Rows(tipoIVAselezionata).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' The totals grid keeps only the discount sum (cell 0) and the grand total (cell 1). So
        ' only cells 7 and 8 are subtracted here.
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()

        'qusto osno i campi che col l'autocompletamento modificano gli associati 
        Dim CD6 As Object
        ' If the price text already has one comma, no suffix is added. Otherwise ",00" is
        ' appended, so the shown value keeps two decimals.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            CD6 = ""
        Else
            CD6 = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' If parsing fails, P is left at 0. Cell 4 keeps the price at 2 decimals for display.
        Double.TryParse(TextBox12.Text, P)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(P, 2, MidpointRounding.AwayFromZero).ToString & CD6

        ' Cell 9 keeps the same price at 3 decimals. The total formulas below read this cell, not
        ' cell 4.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(P, 3, MidpointRounding.AwayFromZero).ToString & CD6

        ' A "0" rate stores 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6. Any other rate
        ' is stored as typed, and ComboBox6 is not touched.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0

            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text

        End If


        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            CD6 = ""
        Else
            CD6 = ",00"
        End If

        ' Multiplying by 1 converts the discount text to a number before the suffix is appended.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & CD6

        ' Quantity times the two-decimal unit price gives the amount before discount.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        totaleriga = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any nonzero discount, including one below 1, follows the discount branch.
        If 1 * TextBox14.Text <> 0 Then

            ' The discount branch reads the 3-decimal price, discount, quantity and rate back from
            ' the row, so it uses the values just written.
            check = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            massimosconto = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            quantita = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            K = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            prezzounitariocontaivasenzasconto = check * quantita - massimosconto
            prezzounitariocontaivasenzasconto = Math.Round(prezzounitariocontaivasenzasconto, 2, MidpointRounding.AwayFromZero)

            ivacalcolata = Math.Round(prezzounitariocontaivasenzasconto * K / 100, 2, MidpointRounding.AwayFromZero)

            ' Tax is applied to the unit price after spreading the discount over the quantity. For
            ' example, with price 10, quantity 2, discount 4 and rate 22: (10 + (10 − 2) × 22 /
            ' 100) × 2 − 4 = 11.76 × 2 − 4 = 19.52. That equals 16 net plus 3.52 tax.
            stringatas = Math.Round((check + ((check - massimosconto / quantita) * K) / 100) * quantita - massimosconto, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = stringatas
        Else
            ' The price is parsed again and rounded to 3 decimals for the no-discount total.
            Double.TryParse(TextBox12.Text, P)
            P = Math.Round(P, 3, MidpointRounding.AwayFromZero)
            ' The unit price with tax is rounded to cents and then multiplied by the quantity. For
            ' example, price 10, rate 22 and quantity 3 give 12.20 × 3 = 36.60.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(P + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If

        Exit Sub
errore:
        ' Shows the error number and form name to the user. Then it appends one line to Error.log
        ' in the application's startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim path As String

            path = Application.StartupPath & "\Error.log"

            ' Day, month, hour and minute are written without zero padding, so 5 March at 9:07
            ' appears as "5/3/… Ora:9:7".
            System.IO.File.AppendAllText(path, System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' When the rate code in ComboBox6 changes, its CONTENUTO text from the ARTIVA table is loaded
    ''' into TextBox13.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' The connection is opened only if it is closed. It is closed again at the end, so it is
        ' left closed even if it was open on entry.
        If (Me.objConnection.State = ConnectionState.Closed) Then
            Me.objConnection.Open()
        End If

        Dim sql As MySqlCommand
        Dim reader As MySqlDataReader

        Dim stringamiodd As String
        stringamiodd = ComboBox6.Text

        Dim cerca = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
        sql = New MySqlCommand(cerca, Me.objConnection)
        ' The selected text is passed as a parameter rather than joined into the SQL.
        sql.Parameters.AddWithValue("@artiva", stringamiodd)
        reader = sql.ExecuteReader
        reader.Read()
        ' Only the first returned row is used.
        TextBox13.Text = reader.Item(0).ToString
        reader.Close()

        If (Me.objConnection.State = ConnectionState.Open) Then
            Me.objConnection.Close()

        End If
    End Sub

    ''' <summary>
    ''' Clicking an empty grid only shows a hint. Rows are added with the fields below the grid and
    ''' the "inserisci riga" button.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub
End Class
