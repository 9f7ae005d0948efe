' Updates the selected row of DataGridView1 from the form's edit controls and keeps the per-rate
' totals in DataGridView2 and the grand totals in DataGridView3 in step with it. When ComboBox6
' changes, it also fills TextBox13 from the ARTIVA table. modificariga first matches the row's
' current rate against FIVA1 to FIVA4 to pick a DataGridView2 row, then subtracts the row's old
' amounts from the totals, rewrites the cells and recomputes the row total. Column meanings used
' throughout are: 1 quantity, 4 and 9 price at 2 and 3 decimals, 5 quantity times price, 6 rate, 7
' discount, 8 total with rate applied.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.Path
Imports System.IO

Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its text is written to cell 2 of the edited row.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    Private Function modificariga() As Boolean
        On Error GoTo Err_

        ' Stays 0 when cell 6 matches none of FIVA1 to FIVA4, so the old amounts are then taken
        ' off the first DataGridView2 row.
        Dim indivat As Integer = 0
        Dim contatore As Integer
        Dim arrivo As Object

        Dim righedg1 As String

        Dim appoTotaleimponibile As Double
        Dim appoTotaleriga As Object

        ' Cell 6 still holds the rate from before the edit, compared as text against each FIVA
        ' value.
        righedg1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        If righedg1 = CStr(FIVA1) Then
            indivat = 0
            contatore = FIVA1
        ElseIf righedg1 = CStr(FIVA2) Then
            indivat = 1
            contatore = FIVA2
        ElseIf righedg1 = CStr(FIVA3) Then
            indivat = 2
            contatore = FIVA3
        ElseIf righedg1 = CStr(FIVA4) Then
            indivat = 3
            contatore = FIVA4
        End If

        ' The deduction and the quantity are converted before any total or cell is changed, so
        ' non-numeric text jumps to Err_ with the row and totals left as they were.
        Dim ritenutariga As Double : ritenutariga = 1 * TextBox14.Text
        Dim qtariga As Double : qtariga = 1 * TextBox10.Text

        ' Removes the row's old taxable amount (5), discount (7) and total (8) from the matching
        ' rate row, each difference rounded to 2 decimals; this must happen before those cells are
        ' overwritten below.
        DataGridView2.Rows(indivat).Cells(0).Value = Math.Round(DataGridView2.Rows(indivat).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(indivat).Cells(2).Value = Math.Round(DataGridView2.Rows(indivat).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(indivat).Cells(3).Value = Math.Round(DataGridView2.Rows(indivat).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' The same old discount and total come off the single grand-total row.
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()                                   'CONTROLLO PER IVA INCLUSA
        ' Exactly one comma means the typed price already has decimals; otherwise ",00" is
        ' appended, so with a comma decimal separator "12" is stored as "12,00" and "12,5" stays
        ' "12,5".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            arrivo = ""
        Else
            arrivo = (",00")                            'AGGIUNGO AL VALORE RICEVUTO IL ,00
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        Dim NumeroNuovoPrezzoIvato As Double
        Double.TryParse(TextBox12.Text, NumeroNuovoPrezzoIvato)
        ' An unparsable price becomes 0 instead of raising; cell 9 keeps 3 decimals for the total
        ' formulas below.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(NumeroNuovoPrezzoIvato, 2, MidpointRounding.AwayFromZero).ToString & arrivo

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(NumeroNuovoPrezzoIvato, 3, MidpointRounding.AwayFromZero).ToString & arrivo
        ' A rate of "0" stores 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = CInt(1)
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        ' Same suffix rule, applied to the discount text.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            arrivo = ""
        Else
            arrivo = (",00")                            'AGGIUNGO AL VALORE RICEVUTO IL ,00
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & arrivo

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value


        appoTotaleimponibile = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value))

        ' Any non-zero discount, including one below 1 such as 0,50, takes the discount branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim applosh As Double
            Dim unitarioloses As Double
            Dim stocazzo As Integer

            applosh = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
            unitarioloses = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Dim qta2 As Double = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)

            stocazzo = CInt(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)

            Dim final8 As Double = Math.Round((((applosh * qta2) - unitarioloses)), 2, MidpointRounding.AwayFromZero)
            Dim totalivom As Double = Math.Round(((final8 * stocazzo) / 100), 2, MidpointRounding.AwayFromZero)


            ' Adds the rate to the price less the per-unit discount, then multiplies by quantity
            ' and subtracts the whole discount. For example, price 10, quantity 2, discount 4 and
            ' rate 22 give 10 + (10 - 2) × 0,22 = 11,76, then × 2 = 23,52, minus 4 = 19,52.
            appoTotaleriga = Math.Round((((applosh + ((applosh - (unitarioloses / qta2)) * stocazzo / 100)) * qta2) - unitarioloses), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = appoTotaleriga
        Else

            Double.TryParse(TextBox12.Text, NumeroNuovoPrezzoIvato)
            NumeroNuovoPrezzoIvato = Math.Round(NumeroNuovoPrezzoIvato, 3, MidpointRounding.AwayFromZero)
            ' The per-unit price with rate is rounded to 2 decimals before multiplying by
            ' quantity. For example, 1,234 at 22% gives 1,50548, rounded to 1,51, times 3 = 4,53.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(NumeroNuovoPrezzoIvato + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If
        ' Reached only when every step succeeded; an error jumps past this.
        modificariga = True

Err_:
        ' The normal path also reaches this label, so only a nonzero error number shows the
        ' message and writes to Error.log. After an error the result stays False.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error, with day/month/year, hour:minute, number, Erl, form name
            ' and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Function

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Uses the shared objConnection, opening it only if it is closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmdEstrai As OleDbCommand
        Dim datiEstrazione As OleDbDataReader
        Dim conto As String
        conto = ComboBox6.Text
        Dim strEstrazione
        ' OleDb binds the ? placeholder by position, so the parameter name is not matched.
        strEstrazione = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        cmdEstrai = New OleDbCommand(CStr(strEstrazione), objConnection)
        cmdEstrai.Parameters.AddWithValue("@ARTIVA", conto)
        datiEstrazione = cmdEstrai.ExecuteReader()
        Try
            datiEstrazione.Read()
            ' Only the first matching row's CONTENUTO is shown.
            TextBox13.Text = datiEstrazione(0).ToString

        Finally
            ' Runs even if reading the value throws, and leaves the shared connection closed after
            ' every selection, whoever opened it.
            datiEstrazione.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
End Class
