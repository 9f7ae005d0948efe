' Manages numeric edits on an invoice-modification form through its text boxes, a combo box and
' three grids. One handler turns a rate-inclusive amount in TextBox12 back into its taxable base,
' using the rate in ComboBox3. Another keeps the day in TextBox1 within the length of the month
' chosen in ComboBox9. aggiornatotaliMOD adds the current row of DataGridView1 into the matching
' rate row of DataGridView2 and into the single totals row of DataGridView3. sistemadecimaliMOD
' rewrites values in all three grids as text with two digits after a comma. Both grid routines
' read DataGridView1.CurrentRow, so a row must be current before either runs.
Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CDbl throws on text that is not a number, and nothing in this handler catches it.
        Dim imponibile As Double = CDbl(TextBox12.Text)
        Dim iva As Integer
        Dim fivato As Double
        Dim x As String = ComboBox3.Text

        iva = CInt(ComboBox3.Text) ' Estrazione della percentuale dinamica
        ' Removes the rate from a rate-inclusive amount: with 122 and rate 22, 122 / 1.22 gives
        ' 100.
        fivato = imponibile / (1 + (iva / 100))
        Math.Round(fivato, 2, MidpointRounding.AwayFromZero)
        ' The result is rounded to three decimals away from zero and written back into the same
        ' box, so running this again divides the already reduced amount once more.
        TextBox12.Text = Math.Round(fivato, 3, MidpointRounding.AwayFromZero)

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' An empty or non-numeric month or day leaves the text unchanged, so the later checks for
        ' an empty day never see one.
        If Not IsNumeric(ComboBox9.Text) Or Not IsNumeric(TextBox1.Text) Then Exit Sub
        ' These are April, June, September and November. Setting Text below raises this handler
        ' again, but the clamped value passes on that second run, so the recursion stops there.
        If (CDbl(ComboBox9.Text) = 11 Or CDbl(ComboBox9.Text) = 9 Or CDbl(ComboBox9.Text) = 4 Or CDbl(ComboBox9.Text) = 6) And TextBox1.Text <> "" Then
            ' Example: month 4 with day 31 becomes 30.
            If CDbl(TextBox1.Text) > 30 Then TextBox1.Text = "30" 'these months have 30 days
            Exit Sub
        Else
            If TextBox1.Text <> "" Then
                If CDbl(ComboBox9.Text) = 2 Then  'Feb
                    ' February is capped at 29 whatever the year, because no year is consulted.
                    If Int(TextBox1.Text) > 29 Then TextBox1.Text = "29" 'Feb can have no more than 29 days
                Else 'all other months
                    If CDbl(TextBox1.Text) > 31 Then TextBox1.Text = "31" 'these months have 31 days
                End If
            End If
        End If
    End Sub

    Private Sub aggiornatotaliMOD()
        ' Any runtime failure in the grid updates jumps to the handler below, which reports and
        ' logs the failure instead of letting it reach the caller.
        On Error GoTo gestioneerrore
        Dim variazione As Integer
        Dim x As Integer
        Dim vivaMod As String

        x = 0

        '------------Aggiornamento prima riga----------------
        vivaMod = ComboBox3.Text

        ' Matching the combo text against the four rates picks summary row 0 to 3. A rate that
        ' matches none leaves x at 0, so its amounts are added to the first row.
        If vivaMod = FIVA1 Then

            x = 0
            variazione = FIVA1

        ElseIf vivaMod = FIVA2 Then

            x = 1
            variazione = FIVA2

        ElseIf vivaMod = FIVA3 Then


            x = 2
            variazione = FIVA3

        ElseIf vivaMod = FIVA4 Then

            x = 3
            variazione = FIVA4

        End If


        '-----------------------------Modifica per il riepilogo-----------------'

        '-----------------------------Colonna Spese------------------------'
        DataGridView2.Rows(x).Cells(0).Value = (DataGridView2.Rows(x).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1

        '-----------------------------Colonna Imposta---------------------'
        DataGridView2.Rows(x).Cells(2).Value = (DataGridView2.Rows(x).Cells(2).Value) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value) * 1
        '-----------------------------Colonna Totale Spese------------------'
        DataGridView2.Rows(x).Cells(3).Value = ((DataGridView2.Rows(x).Cells(3).Value) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value)) * 1
        '-----------------------------Colonna Totale Spese------------------'
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value) * 1
        '-----------------------------Colonna Totale Spese------------------'
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        ' Leaves before the label so that a successful run never reaches the error handler.
        Exit Sub
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each failure appends one line to Error.log in the application folder with
            ' day/month/year, hour:minute, error number, line and description. Exit Sub then
            ' leaves without resuming, so any grid cells already updated keep their new values.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf) : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Pads comma-decimal text to two decimals in cells 4, 5, 7 and 8 of the current row, in
    ''' columns 0, 2 and 3 of the four rate rows, and in the totals row.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim dec As Object = ""
        Dim x As String
        Dim prendicampomod As String
        Dim a As Integer

        '---------------------------Modifica per sistemare i decimali nel grid-------------

        '---------------------------Colonna Imponibile------------------------------------

        prendicampomod = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value()
        x = prendicampomod
        ' A single comma means a decimal part exists, and its position decides the padding. "12,5"
        ' has its comma at length minus 2 and gets "0", while "12," gets "00". "12,345" is left
        ' alone, and "12" gets ",00". Text with two or more commas also gets ",00", so "1,2,3"
        ' becomes "1,2,3,00".
        If UBound(Split(x, ",")) = 1 Then
            If x.LastIndexOf(",") = x.Length - 2 Then
                dec = "0"
            ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                dec = "00"
            Else : dec = ""
            End If
        Else : dec = ",00"
        End If
        ' The padded text is written back as a string, replacing whatever type the cell held.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = (x & dec)


        '---------------------------Colonna Pezzi Nr--------------------------------------

        prendicampomod = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value()
        dec = ""
        x = prendicampomod
        If UBound(Split(x, ",")) = 1 Then
            If x.LastIndexOf(",") = x.Length - 2 Then
                dec = "0"
            ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                dec = "00"
            Else : dec = ""
            End If
        Else : dec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = (x & dec)


        '---------------------------Colonna Totale Spese----------------------------------

        prendicampomod = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value()
        dec = ""
        x = prendicampomod
        If UBound(Split(x, ",")) = 1 Then
            If x.LastIndexOf(",") = x.Length - 2 Then
                dec = "0"
            ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                dec = "00"
            Else : dec = ""
            End If
        Else : dec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (x & dec)


        '---------------------------Colonna Totale----------------------------------

        prendicampomod = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value()
        dec = ""
        x = prendicampomod
        If UBound(Split(x, ",")) = 1 Then
            If x.LastIndexOf(",") = x.Length - 2 Then
                dec = "0"
            ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                dec = "00"
            Else : dec = ""
            End If
        Else : dec = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = (x & dec)


        '----------------------------------Sistemazione datagrid2 intestazione------------
        Dim valoremod As String = ""
        ' Rows 0 to 3 are the four rate rows that aggiornatotaliMOD adds into. Column 1 is skipped
        ' and keeps its value.
        For a = 0 To 3
            For c = 0 To 3
                If c <> 1 Then
                    valoremod = DataGridView2.Rows(a).Cells(c).Value
                    dec = ""
                    x = valoremod
                    If UBound(Split(x, ",")) = 1 Then
                        If x.LastIndexOf(",") = x.Length - 2 Then
                            dec = "0"
                        ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                            dec = "00"
                        Else : dec = ""
                        End If
                    Else : dec = ",00"
                    End If
                    DataGridView2.Rows(a).Cells(c).Value = (x & dec)
                End If
            Next
        Next
        '----------------------------------Sistemazione datagrid3 intestazione------------
        valoremod = ""
        ' Only the two cells of the totals row that aggiornatotaliMOD adds into are padded.
        For a = 0 To 1
            valoremod = DataGridView3.Rows(0).Cells(a).Value
            dec = ""
            x = valoremod
            If UBound(Split(x, ",")) = 1 Then
                If x.LastIndexOf(",") = x.Length - 2 Then
                    dec = "0"
                ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                    dec = "00"
                Else : dec = ""
                End If
            Else : dec = ",00"
            End If
            DataGridView3.Rows(0).Cells(a).Value = (x & dec)
        Next

    End Sub


End Class
