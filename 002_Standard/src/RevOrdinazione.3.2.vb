' Builds and totals the lines of an order. DataGridView1 holds the lines, DataGridView2 holds one
' summary row for each of four VAT rates, and DataGridView3 holds the running discount totals.
' inserisciriga appends a line built from the entry controls. aggiornatotali adds that line's
' figures into the summary row chosen by ComboBox3. sistemadecimali pads the amounts to two comma
' decimals. All three read the last row of DataGridView1, so they act on a line only while it is
' still the last one. Clicking a line copies it back into the entry controls, and cancellariga
' empties them.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

#Region "Sistema Decimali"
    ''' <summary>
    ''' Pads amounts written with a comma decimal separator to two decimals by adding a suffix. For
    ''' example, "12,5" has one comma at Length - 2 and becomes "12,50"; "12," becomes "12,00"; "12"
    ''' has no comma and becomes "12,00". "12,345" is left unchanged. Text with two or more commas
    ''' also takes the ",00" branch. It works on cells 4, 5, 7 and 8 of the last line and then on
    ''' the summary grids.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim virg As Object = ""

        'ARTICOLO
        'PREZZO
        Dim PREZZO As String
        ' Cell values are read into a String, so a numeric cell is converted to text and the
        ' suffix is appended to that text.
        PREZZO = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(PREZZO, ",")) = 1 Then
            If PREZZO.LastIndexOf(",") = PREZZO.Length - 2 Then
                virg = "0"
            ElseIf PREZZO.LastIndexOf(",") = PREZZO.Length - 1 Then
                virg = "00"
            Else
                virg = ""
            End If
        Else
            virg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = PREZZO & virg

        'COSTO UNITARIO
        Dim COSTO_UNITARIO As String
        COSTO_UNITARIO = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        virg = ""
        If UBound(Split(COSTO_UNITARIO, ",")) = 1 Then
            If COSTO_UNITARIO.LastIndexOf(",") = COSTO_UNITARIO.Length - 2 Then
                virg = "0"
            ElseIf COSTO_UNITARIO.LastIndexOf(",") = COSTO_UNITARIO.Length - 1 Then
                virg = "00"
            Else
                virg = ""
            End If
        Else
            virg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = COSTO_UNITARIO & virg

        'TOTALE NETTO
        Dim TOTALE_NETTO As String
        TOTALE_NETTO = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        virg = ""
        If UBound(Split(TOTALE_NETTO, ",")) = 1 Then
            If TOTALE_NETTO.LastIndexOf(",") = TOTALE_NETTO.Length - 2 Then
                virg = "0"
            ElseIf TOTALE_NETTO.LastIndexOf(",") = TOTALE_NETTO.Length - 1 Then
                virg = "00"
            Else
                virg = ""
            End If
        Else
            virg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = TOTALE_NETTO & virg

        'TOTALE LORDO
        Dim TOTALE_LORDO As String
        TOTALE_LORDO = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        virg = ""
        If UBound(Split(TOTALE_LORDO, ",")) = 1 Then
            If TOTALE_LORDO.LastIndexOf(",") = TOTALE_LORDO.Length - 2 Then
                virg = "0"
            ElseIf TOTALE_LORDO.LastIndexOf(",") = TOTALE_LORDO.Length - 1 Then
                virg = "00"
            Else
                virg = ""
            End If
        Else
            virg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = TOTALE_LORDO & virg

        'RISULTATI
        'IMPONIBILE
        'IVA
        'TOTALE
        Dim digit As String = ""
        ' Covers all four VAT summary rows. Column 1 is skipped by the y <> 1 test, so only
        ' columns 0, 2 and 3 are padded.
        For x As Integer = 0 To 3
            For y As Integer = 0 To 3
                If y <> 1 Then
                    digit = DataGridView2.Rows(x).Cells(y).Value
                    virg = ""
                    If UBound(Split(digit, ",")) = 1 Then
                        If digit.LastIndexOf(",") = digit.Length - 2 Then
                            virg = "0"
                        ElseIf digit.LastIndexOf(",") = digit.Length - 1 Then
                            virg = "00"
                        Else
                            virg = ""
                        End If
                    Else
                        virg = ",00"
                    End If
                    DataGridView2.Rows(x).Cells(y).Value = digit & virg
                End If
            Next
        Next

        'SCONTO
        digit = ""
        ' Pads both discount totals, the net one in cell 0 and the gross one in cell 1.
        For z As Integer = 0 To 1
            digit = DataGridView3.Rows(0).Cells(z).Value
            virg = ""
            If UBound(Split(digit, ",")) = 1 Then
                If digit.LastIndexOf(",") = digit.Length - 2 Then
                    virg = "0"
                ElseIf digit.LastIndexOf(",") = digit.Length - 1 Then
                    virg = "00"
                Else
                    virg = ""
                End If
            Else
                virg = ",00"
            End If
            DataGridView3.Rows(0).Cells(z).Value = digit & virg
        Next
    End Sub

#End Region

#Region "Aggiorna Riepiloghi Totali"

    ''' <summary>
    ''' Adds the last line's cells 5, 7 and 8 to the VAT summary row chosen by ComboBox3, and adds
    ''' cells 7 and 8 to the two discount totals. If ComboBox3.Text matches none of FIVA1 to FIVA4,
    ''' Mode keeps its default of 0, so the figures go into the first summary row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHandler
        Dim TCIVA As Integer
        Dim Mode As Integer = 0
        Select Case ComboBox3.Text

            Case FIVA1
                Mode = 0
                TCIVA = FIVA1

            Case FIVA2
                Mode = 1
                TCIVA = FIVA2

            Case FIVA3
                Mode = 2
                TCIVA = FIVA3

            Case FIVA4
                Mode = 3
                TCIVA = FIVA4

        End Select

        'IMPONIBILE
        DataGridView2.Rows(Mode).Cells(0).Value = (DataGridView2.Rows(Mode).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        'IVA
        DataGridView2.Rows(Mode).Cells(2).Value = DataGridView2.Rows(Mode).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        'TOTALE
        DataGridView2.Rows(Mode).Cells(3).Value = (DataGridView2.Rows(Mode).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        'SCONTO NETTO
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)

        'SCONTO LORDO
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim fLogs As String() = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            File.AppendAllText(filename, String.Concat(fLogs))
            Exit Sub
        End If
' Stops the normal path from falling into the handler below.
Exit Sub
' On any error, shows a message and appends one line to Error.log in the startup folder. That line
' holds day/month/year, hour:minute, the error number and the description. Resume Next then
' continues with the statement after the one that failed, so one failed update does not stop the
' others.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim fLogs As String() = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            File.AppendAllText(filename, String.Concat(fLogs))
            Resume Next
            Exit Sub
        End If

    End Sub

#End Region

#Region "Inserisci Riga"

    ''' <summary>
    ''' Appends one line to DataGridView1 from the entry controls and fills its computed cells. Cell
    ''' 4 holds the price rounded to 2 decimals and cell 9 the price rounded to 3. Cell 7 holds the
    ''' discount, cell 5 quantity × price, and cell 8 the gross amount. Errors go to the handler,
    ''' which logs them and resumes, so a line can be left with some cells empty.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errHandler
        DataGridView1.Rows.Add(1)
        Dim virg As Object
        'Prezzo
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ' The suffix depends on the raw text and not on the parsed value. Text with exactly
            ' one comma gets nothing; any other text gets ",00".
            virg = ""
        Else
            virg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text 'Codice Prodotto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'Quantità
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text 'Unità di Misura
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text 'Descrizione Articolo
        Dim PREZZOMIO As Double = 0
        Double.TryParse(TextBox12.Text, PREZZOMIO)
        ' Double.TryParse uses the current culture, and invalid text leaves PREZZOMIO at 0. For
        ' example, "12" gives 12, so the cell holds "12" & ",00" = "12,00". "12,5" gives "12,5"
        ' with no suffix and is padded later by sistemadecimali.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(PREZZOMIO, 2, MidpointRounding.AwayFromZero).ToString & virg  'Prezzo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(PREZZOMIO, 3, MidpointRounding.AwayFromZero).ToString & virg  'Prezzo
        'Codice Iva
        If ComboBox3.Text = "0" Then
            ' A VAT code of "0" stores 0, sets ARTIVA to 1 and disables ComboBox6.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0 'Codice IVA
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text 'Codice IVA
        End If
        'Tot Netto
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            virg = ""
        Else
            virg = ",00"
        End If
        ' Multiplying by 1 forces the discount text into a number. Empty or non-numeric text
        ' raises an error here, and the handler resumes after this line with cell 7 not set.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & virg 'Tot Netto
        'Colonna di calcolo Tot Lordo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        'Tot Lordo
        Dim TOTLORDO As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        ' Any discount other than 0, one below 1 (e.g. 0,5) as well, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then 'SE CI SONO SCONTI

            Dim formula2 As Double
            Dim formula3 As Double
            Dim formula5 As Double
            Dim perc As Integer

            Dim prezzo As Double
            Dim formula As Double
            Dim lordo As Double

            ' Reads the 3-decimal price from cell 9, the discount from cell 7, the quantity from
            ' cell 1 and the VAT percentage from cell 6. Because perc is an Integer, a fractional
            ' rate is rounded when it is assigned.
            prezzo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            formula5 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            formula2 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            perc = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            formula = Math.Round(prezzo * formula2 - formula5, 2, MidpointRounding.AwayFromZero) 'Round(Prezzo * Quantità - Totale Netto, 2)
            formula3 = Math.Round(formula * perc / 100, 2, MidpointRounding.AwayFromZero) 'Round(Formula * Perc / 100, 2)

            ' Spreads the discount per unit, applies VAT to the discounted unit price, multiplies
            ' by the quantity and takes off the discount again. For example, price 10, quantity 2,
            ' discount 4 and VAT 22 give 4/2 = 2, then (10 + 8 × 22/100) × 2 − 4 = 19,52. With a
            ' quantity of 0 the division is a Double division, so it gives Infinity or NaN instead
            ' of raising an error.
            lordo = Math.Round(((prezzo) + ((prezzo) - (formula5 / formula2)) * perc / 100) * formula2 - formula5, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = lordo

        Else

            ' Parses the price text again, with the same culture rules and the same fallback to 0
            ' as above.
            Double.TryParse(TextBox12.Text, PREZZOMIO)
            Dim COSTO_UNITARIO_PIVA As Double = Math.Round(PREZZOMIO, 3, MidpointRounding.AwayFromZero)

            ' VB precedence applies cell9 × VAT / 100 before the additions. The sum is rounded to
            ' 2 decimals and only then multiplied by the quantity. For example, price 10, VAT 22,
            ' discount 0 and quantity 2 give Round(10 + 2,2 − 0, 2) × 2 = 24,4.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(COSTO_UNITARIO_PIVA + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100 - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim fLogs As String() = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            File.AppendAllText(filename, String.Concat(fLogs))
            Exit Sub
        End If
Exit Sub
' Same handler as in aggiornatotali: it shows a message, logs to Error.log and resumes with the
' next statement.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim fLogs As String() = {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf}
            File.AppendAllText(filename, String.Concat(fLogs))
            Resume Next
            Exit Sub
        End If

    End Sub

#End Region

#Region "Cancella Riga"

    ''' <summary>
    ''' Empties the entry fields for the next line. ComboBox5 (the unit of measure) keeps its value.
    ''' </summary>
    Private Sub cancellariga()

        TextBox10.Text = "" 'Quantità
        TextBox11.Text = "" 'Articolo
        TextBox12.Text = "" 'Prezzo
        TextBox14.Text = "" 'Tot Netto
        ComboBox2.Text = "" 'Codice Prodotto
        ComboBox3.Text = "" 'IVA

    End Sub
#End Region

    ''' <summary>
    ''' Loads the current line back into the entry controls so it can be edited.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' With no lines there is no current row to read, so the handler returns.
        If DataGridView1.RowCount = 0 Then Exit Sub
        ' The row is taken from CurrentRow and not from the event arguments. Every copied cell
        ' must hold a value, because ToString is called on each one and this handler has no error
        ' trap.
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString()
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString()
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString()
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString()
        ' The price comes from cell 9, which keeps three decimals, and not from the two-decimal
        ' cell 4. Inserting the line again therefore starts from the finer value.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString()
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString()
        ' Cell 7 holds the discount, so it goes back into the discount box that inserisciriga
        ' reads.
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString()
        ' Button2 is shown only after a line has been loaded this way.
        Button2.Visible = True
    End Sub

End Class
